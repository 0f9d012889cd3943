// Stand-in for the POS for .NET framework (Microsoft.PointOfService.BaseServiceObjects): the base
// of a cash drawer service object, which keeps the device state and checks it.
namespace Microsoft.PointOfService.BaseServiceObjects
{
    public abstract class CashDrawerBase : CashDrawer
    {
        private bool open, claimed, enabled;

        public override void Open()
        {
            open = true;
        }

        public override void Close()
        {
            open = claimed = enabled = false;
        }

        public override void Claim(int timeout)
        {
            VerifyState(false, false);
            claimed = true;
        }

        public override void Release()
        {
            claimed = enabled = false;
        }

        public override bool DeviceEnabled
        {
            get { return enabled; }
            set
            {
                VerifyState(true, false);
                enabled = value;
            }
        }

        public override void OpenDrawer()
        {
            VerifyState(true, true);
            OpenDrawerImpl();
        }

        protected abstract void OpenDrawerImpl();

        /// <summary>Throws unless the device is open, and claimed and enabled where asked.</summary>
        protected void VerifyState(bool mustBeClaimed, bool mustBeEnabled)
        {
            if (!open)
                throw new PosControlException("The device is not open.");
            if (mustBeClaimed && !claimed)
                throw new PosControlException("The device is not claimed.");
            if (mustBeEnabled && !enabled)
                throw new PosControlException("The device is not enabled.");
        }
    }
}
