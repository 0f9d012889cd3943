// Stand-in for the scale on the serial line, which is not rebuilt: a console program on socat's
// other end (stdin/stdout). Each command is one letter and CR; each reply is STX, a body, ETX.
//   W  the net weight as six characters and the unit (01.250LB), S10 in motion, S11 over capacity
//   S  S10 in motion, S20 stable at zero, S00 stable not at zero
//   Z  S10 in motion, else it zeroes and answers S20
// The load is read again at each command from the file named by the first argument: pounds on
// the scale (1.25), or the word motion.
using System;
using System.Globalization;
using System.IO;
using System.Text;

class Program
{
    const decimal Capacity = 30;

    static void Main(string[] args)
    {
        Stream input = Console.OpenStandardInput();
        Stream output = Console.OpenStandardOutput();
        decimal zero = 0;
        int command;
        while ((command = input.ReadByte()) >= 0)
        {
            if (command != 'W' && command != 'S' && command != 'Z')
                continue;
            string load = File.ReadAllText(args[0]).Trim();
            string reply;
            if (load == "motion")
                reply = "S10";
            else
            {
                decimal gross = decimal.Parse(load, CultureInfo.InvariantCulture);
                decimal net = gross - zero;
                if (command == 'W')
                    reply = gross > Capacity ? "S11" : net.ToString("00.000", CultureInfo.InvariantCulture) + "LB";
                else if (command == 'S')
                    reply = net == 0 ? "S20" : "S00";
                else
                {
                    zero = gross;
                    reply = "S20";
                }
            }
            byte[] bytes = Encoding.ASCII.GetBytes("\x02" + reply + "\x03");
            output.Write(bytes, 0, bytes.Length);
            output.Flush();
        }
    }
}
