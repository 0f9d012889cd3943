Imports System.ComponentModel
Imports System.Management

Namespace ROOT.MICROSOFTPOINTOFSERVICE
    '----------------------------------------------------------------------------------------
    ' WMI Managed Object Base code
    '----------------------------------------------------------------------------------------
    ' Namespace: 	ROOT\MicrosoftPointOfService
    ' Class Name:   POSDevice
    '
    ' Current Class Properties:
    '  Default (bool)
    '  Enabled (bool)
    '  HardwareDescription (string)
    '  IsLegacy (bool)
    '  IsPlugNPlay (bool)
    '  Path (string)
    '  SoName (string)
    '  Type (string)
    '
    ' Where Path=;SoName=;Type=; is primary key (count=3)
    '
    ' Class Method:
    '   void AddName(string Name)
    '   void AddProperty(string Name, string Value)
    '   void DeleteName(string Name)
    '   void DeleteProperty(string Name)
    '   void SetPath(string Path)
    '----------------------------------------------------------------------------------------

    Public Class POSDevice
        Inherits System.ComponentModel.Component

        '''*
        ''' Private variable to hold the embedded property representing the instance.
        ''' */
        Private PrivateSystemProperties As ManagementSystemProperties

        '''*
        ''' Private variable to hold the WMI object instance.
        ''' */
        Private PrivateLateBoundObject As System.Management.ManagementObject

        '''*
        ''' Private variable to hold auto commit behavior.
        ''' */
        Private AutoCommitProp As Boolean

        '''*
        ''' The embedded WMI object.
        ''' */
        Private embeddedObj As System.Management.ManagementBaseObject

        '''*
        ''' The current WMI object used.
        ''' */
        Private curObj As System.Management.ManagementBaseObject

        '''*
        ''' Flag indicating if the object is an embedded object.
        ''' */
        Private isEmbedded As Boolean

        ''' <summary>
        ''' CreateInstance uses these two values to build its scope and class path.
        ''' ManagementClassName falls back to CreatedClassName when the current object has no class
        ''' path or no __CLASS name.
        ''' </summary>
        Shared CreatedWmiNamespace As String = "ROOT\MicrosoftPointOfService"
        Shared CreatedClassName As String = "POSDevice"

        '''*
        ''' Below are different overloads of constructors to initialize an instance of the class
        ''' with a WMI object.
        ''' */
        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New()
            MyBase.New()
            ' Because the path is Nothing, InitializeObject skips the class check and creates a
            ' ManagementObject with no path. The Path and Scope properties can point it at an
            ' instance later.
            InitializeObject(Nothing, Nothing, Nothing)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal keyPath As String, ByVal keySoName As String, ByVal keyType As String)
            MyBase.New()
            ' ConstructPath turns the three key values into a full object path. Its class name is
            ' POSDevice, and ManagementClassName still returns "POSDevice" at this point because
            ' curObj is Nothing, so the check passes without contacting WMI.
            InitializeObject(Nothing, New System.Management.ManagementPath(ConstructPath(keyPath, keySoName, keyType)), Nothing)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyPath As String, ByVal keySoName As String, ByVal keyType As String)
            MyBase.New()
            ' Same as the key-value constructor, but the given scope decides which server and
            ' namespace the object is later read from.
            InitializeObject(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyPath, keySoName, keyType)), Nothing)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            MyBase.New()
            ' When the path's class name is not POSDevice, the check builds a ManagementObject
            ' from this path and reads its __CLASS and __DERIVATION. That read retrieves the
            ' instance, so a path to an instance of a derived class is still accepted.
            InitializeObject(Nothing, path, getOptions)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
            MyBase.New()
            ' Scope plus path, with default get options; the class check works as in the other
            ' path constructors.
            InitializeObject(mgmtScope, path, Nothing)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal path As System.Management.ManagementPath)
            MyBase.New()
            ' Path only: the object is later read through the default scope.
            InitializeObject(Nothing, path, Nothing)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            MyBase.New()
            ' Most general path constructor; all the shorter path overloads pass Nothing for the
            ' parts they lack.
            InitializeObject(mgmtScope, path, getOptions)
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal theObject As System.Management.ManagementObject)
            MyBase.New()
            ' Initialize runs before the check so that AutoCommit is True and isEmbedded False.
            ' The object is accepted when its __CLASS, or any entry of its __DERIVATION, equals
            ' the class name, ignoring case. Otherwise an ArgumentException is thrown.
            Initialize()
            If CheckIfProperClass(theObject) = True Then
                PrivateLateBoundObject = theObject
                ' The system-properties reader holds the same object as curObj, so it shows later
                ' changes to that object.
                PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
                curObj = PrivateLateBoundObject
            Else
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End Sub

        '''*
        ''' Initializes a new instance of the POSDevice class.
        ''' */
        Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
            ' A ManagementObject argument binds to the more specific overload above. This one
            ' therefore takes objects that are only ManagementBaseObject, such as embedded values.
            MyBase.New()
            Initialize()
            If CheckIfProperClass(theObject) = True Then
                embeddedObj = theObject
                PrivateSystemProperties = New ManagementSystemProperties(theObject)
                curObj = embeddedObj
                ' With isEmbedded True, PrivateLateBoundObject stays Nothing. Scope and Path
                ' return Nothing, setters never call Put, and CommitObject and the WMI method
                ' wrappers do nothing.
                isEmbedded = True
            Else
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End Sub

        '''*
        ''' Property returns the namespace of the WMI class.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property OriginatingNamespace() As String
            Get
                ' A fixed string that never consults the bound object, unlike ManagementClassName
                ' below.
                Return "ROOT\MicrosoftPointOfService"
            End Get
        End Property

        '''*
        ''' Property returns the class name of the WMI class.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property ManagementClassName() As String
            Get
                ' Starts from the fixed name and replaces it with the bound object's __CLASS when
                ' one is available. During construction curObj is Nothing, so the result is
                ' "POSDevice". Once bound, the result is the instance's own class, which the Path
                ' setter's check then compares against.
                Dim strRet As String = CreatedClassName
                If Not (curObj Is Nothing) Then
                    If Not (curObj.ClassPath Is Nothing) Then
                        strRet = CStr(curObj("__CLASS"))
                        ' When __CLASS yields no name, the fixed class name is used instead.
                        If (strRet Is Nothing) OrElse (strRet Is String.Empty) Then
                            strRet = CreatedClassName
                        End If
                    End If
                End If
                Return strRet
            End Get
        End Property

        '''*
        ''' Property pointing to an embedded object to get system properties of the
        ''' managed object.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SystemProperties() As ManagementSystemProperties
            Get
                ' Set in every constructor over the same object that curObj refers to.
                Return PrivateSystemProperties
            End Get
        End Property

        '''*
        ''' Property returning the underlying WMI object.
        ''' */
        <Browsable(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
            Get
                ' Returns the active object, live or embedded, so callers can read WMI properties
                ' this wrapper does not expose.
                Return curObj
            End Get
        End Property

        '''*
        ''' ManagementScope of the object.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Property Scope() As System.Management.ManagementScope
            Get
                ' An embedded object has no scope of its own, so the getter returns Nothing and
                ' the setter ignores the value.
                If isEmbedded = False Then
                    Return PrivateLateBoundObject.Scope
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As System.Management.ManagementScope)
                If isEmbedded = False Then
                    PrivateLateBoundObject.Scope = value
                End If
            End Set
        End Property

        '''*
        ''' Property to show the commit behavior for the WMI object. If true, WMI object will be
        ''' automatically saved after each property modification.(ie. Put() is called after modification of a property).
        ''' */
        <Browsable(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Property AutoCommit() As Boolean
            Get
                ' True by default through Initialize. When False, setters and Reset methods change
                ' only the in-memory object until CommitObject is called.
                Return AutoCommitProp
            End Get
            Set(ByVal value As Boolean)
                AutoCommitProp = value
            End Set
        End Property

        '''*
        ''' Property returning the namespace and path of the underlying WMI object.
        ''' */
        <Browsable(True)> _
        Public Property Path() As System.Management.ManagementPath
            Get
                ' For a live object this returns the ManagementPath it is bound to. Embedded
                ' objects return Nothing, and for them the setter does nothing.
                If isEmbedded = False Then
                    Return PrivateLateBoundObject.Path
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As System.Management.ManagementPath)
                If isEmbedded = False Then
                    ' The check runs before assignment, so a mismatch throws ArgumentException and
                    ' leaves the current path unchanged. By now ManagementClassName reads the
                    ' bound instance's __CLASS, so the new path must name that class, or an
                    ' instance whose derivation includes it.
                    If CheckIfProperClass(Nothing, value, Nothing) <> True Then
                        Throw New System.ArgumentException("Class name does not match.")
                    End If
                    PrivateLateBoundObject.Path = value
                End If
            End Set
        End Property

        '''*
        ''' Public static scope property which is used by the various methods.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Shared Property StaticScope() As System.Management.ManagementScope
            Get
                ' Shared by every POSDevice in the process. GetInstances and CreateInstance fall
                ' back to it when no scope is passed; the instance constructors do not consult it.
                Return statMgmtScope
            End Get
            Set(ByVal Value As System.Management.ManagementScope)
                statMgmtScope = Value
            End Set
        End Property
        ''' <summary>
        ''' Nothing until assigned, which makes the shared methods build a local scope on
        ''' root\MicrosoftPointOfService.
        ''' </summary>
        Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

        '''*
        ''' Property showing if the WMI property Default has a NULL value.
        ''' */
        <Browsable(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsDefaultNull() As Boolean
            Get
                ' On a live object that is not loaded yet, reading the indexer retrieves it from
                ' WMI. ShouldSerializeDefault relies on this NULL test.
                If curObj("Default") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        '''*
        ''' Property to show the value of the "Default" property.
        ''' */
        <TypeConverter(GetType(WMIValueTypeConverter)), _
        Browsable(True), _
        Description("If TRUE, the device is the default in a POS Device category."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Property [Default]() As Boolean
            Get
                ' A WMI NULL reads as False here, so only IsDefaultNull tells an unset value apart
                ' from a stored False.
                If curObj("Default") Is Nothing Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("Default"), Boolean)
                End If
            End Get
            Set(ByVal value As Boolean)
                ' The value changes in memory first. With AutoCommit on, each setter call makes
                ' its own Put, so changing Default and Enabled costs two round trips.
                curObj("Default") = value
                If (Not (isEmbedded)) AndAlso (AutoCommitProp) Then
                    ' Put writes the object to WMI. If the provider rejects it, the exception
                    ' leaves this setter after the in-memory value has already changed.
                    PrivateLateBoundObject.Put()
                End If
            End Set
        End Property

        '''*
        ''' Property showing if the WMI property Enabled has a NULL value.
        ''' */
        <Browsable(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsEnabledNull() As Boolean
            Get
                ' NULL test for Enabled, used by ShouldSerializeEnabled.
                If curObj("Enabled") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        '''*
        ''' Property to show the value of the "Enabled" property.
        ''' */
        <TypeConverter(GetType(WMIValueTypeConverter)), _
        Browsable(True), _
        Description("If TRUE, enable the device. If FALSE, disable the device."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Property Enabled() As Boolean
            Get
                ' NULL reads as False, as with Default.
                If curObj("Enabled") Is Nothing Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("Enabled"), Boolean)
                End If
            End Get
            Set(ByVal value As Boolean)
                ' Same write-then-optional-Put order as the Default setter.
                curObj("Enabled") = value
                If (Not (isEmbedded)) AndAlso (AutoCommitProp) Then
                    PrivateLateBoundObject.Put()
                End If
            End Set
        End Property

        '''*
        ''' Property to show the value of the "HardwareDescription" property.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The device description, of the logical device, returned from the registry and used by the Plug and Play engine. This may be blank for devices using legacy (OPOS) service objects.")> _
        Public ReadOnly Property HardwareDescription() As String
            Get
                ' Read-only, and returns Nothing when the WMI value is NULL.
                Return CType(curObj("HardwareDescription"), String)
            End Get
        End Property

        '''*
        ''' Property showing if the WMI property IsLegacy has a NULL value.
        ''' */
        <Browsable(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsIsLegacyNull() As Boolean
            Get
                ' NULL test for IsLegacy, used by ShouldSerializeIsLegacy.
                If curObj("IsLegacy") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        '''*
        ''' Property to show the value of the "IsLegacy" property.
        ''' */
        <TypeConverter(GetType(WMIValueTypeConverter)), _
        Browsable(True), _
        Description("If TRUE, the device is using a legacy (OPOS) service object. If FALSE, the device is using a POS for.NET service object."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsLegacy() As Boolean
            Get
                ' Read-only; NULL reads as False, so use IsIsLegacyNull to tell the cases apart.
                If curObj("IsLegacy") Is Nothing Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("IsLegacy"), Boolean)
                End If
            End Get
        End Property

        '''*
        ''' Property showing if the WMI property IsPlugNPlay has a NULL value.
        ''' */
        <Browsable(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsIsPlugNPlayNull() As Boolean
            Get
                ' NULL test for IsPlugNPlay, used by ShouldSerializeIsPlugNPlay.
                If curObj("IsPlugNPlay") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        '''*
        ''' Property to show the value of the "IsPlugNPlay" property.
        ''' */
        <TypeConverter(GetType(WMIValueTypeConverter)), _
        Browsable(True), _
        Description("If TRUE, the device is a Plug and Play device."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsPlugNPlay() As Boolean
            Get
                ' Read-only; NULL reads as False.
                If curObj("IsPlugNPlay") Is Nothing Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("IsPlugNPlay"), Boolean)
                End If
            End Get
        End Property

        '''*
        ''' Property to show the value of the "Path" property.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The hardware path of a Device. For Plug and Play devices, this path comes from the Plug and Play engine. For non-Plug and Play devices, it is provided via the AddDevice method of ServiceObject. For devices using legacy (OPOS) service objects, this may be blank.")> _
        Public ReadOnly Property Path0() As String
            Get
                ' Reads the WMI property "Path". The wrapper name Path is already taken by the
                ' ManagementPath property, hence Path0. This is one of the three key values used
                ' by ConstructPath.
                Return CType(curObj("Path"), String)
            End Get
        End Property

        '''*
        ''' Property to show the value of the "SoName" property.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The name of the service object for this physical device.")> _
        Public ReadOnly Property SoName() As String
            Get
                ' Key property, second of the three values in the object path.
                Return CType(curObj("SoName"), String)
            End Get
        End Property

        '''*
        ''' Property to show the value of the "Type" property.
        ''' */
        <Browsable(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The POS device type or category. For example, Scanner, Printer, etc.")> _
        Public ReadOnly Property Type() As String
            Get
                ' Key property, third of the three values in the object path.
                Return CType(curObj("Type"), String)
            End Get
        End Property

        '''*
        ''' Private method to check if the passed WMI object(iObject) is of the proper
        ''' class type, in order to aid in the class instance initialization.
        ''' */
        Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
            ' Fast path: when the path itself names the class (ignoring case), no WMI access is
            ' needed.
            If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
                Return True
            Else
                ' This ManagementObject exists only for the check. InitializeObject later creates
                ' its own, so a path whose class name differs can cause the instance to be
                ' retrieved twice.
                Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
            End If
        End Function

        '''*
        ''' Private method to check if the passed WMI object(iObject) is of the proper
        ''' class type, in order to aid in the class instance initialization.
        ''' */
        Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
            ' Direct match on the object's own class name, ignoring case and culture.
            If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
                Return True
            Else
                Dim iter As Integer
                ' __DERIVATION lists the ancestor classes of the object's class. An instance of a
                ' class derived from POSDevice has POSDevice there, so the loop below accepts it.
                Dim arrClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
                If (Not (arrClasses) Is Nothing) Then
                    For iter = 0 To arrClasses.Length - 1
                        If (String.Compare(CStr(arrClasses.GetValue(iter)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                            Return True
                        End If
                    Next iter
                End If
                ' Every caller turns False into an ArgumentException reading "Class name does not
                ' match."
                Return False
            End If
        End Function

        '''*
        ''' Method checking if the property should be serialized.
        ''' */
        Private Function ShouldSerializeDefault() As Boolean
            ' The component model finds ShouldSerialize<Name> and Reset<Name> methods by name,
            ' even private ones. It calls this method through
            ' PropertyDescriptor.ShouldSerializeValue, which WMIValueTypeConverter uses, so a NULL
            ' Default counts as nothing to serialize.
            If (Not (Me.IsDefaultNull) = True) Then
                Return True
            Else
                Return False
            End If
        End Function

        '''*
        ''' Method resetting the property to NULL.
        ''' */
        Private Sub ResetDefault()
            ' Assigning Nothing makes the WMI property NULL, after which IsDefaultNull is True.
            ' Put follows under the same conditions as in the setter.
            curObj("Default") = Nothing
            If (Not (isEmbedded)) AndAlso (AutoCommitProp) Then
                PrivateLateBoundObject.Put()
            End If
        End Sub

        '''*
        ''' Method checking if the property should be serialized.
        ''' */
        Private Function ShouldSerializeEnabled() As Boolean
            ' Same rule for Enabled: serialize only when the WMI value is not NULL.
            If (Not (Me.IsEnabledNull) = True) Then
                Return True
            Else
                Return False
            End If
        End Function

        '''*
        ''' Method resetting the property to NULL.
        ''' */
        Private Sub ResetEnabled()
            ' Clears Enabled to NULL and commits under the usual AutoCommit and embedded
            ' conditions.
            curObj("Enabled") = Nothing
            If (Not (isEmbedded)) AndAlso (AutoCommitProp) Then
                PrivateLateBoundObject.Put()
            End If
        End Sub

        '''*
        ''' Method checking if the property should be serialized.
        ''' */
        Private Function ShouldSerializeIsLegacy() As Boolean
            ' IsLegacy has a serialize test but no Reset method, because the property has no
            ' setter.
            If (Not (Me.IsIsLegacyNull) = True) Then
                Return True
            Else
                Return False
            End If
        End Function

        '''*
        ''' Method checking if the property should be serialized.
        ''' */
        Private Function ShouldSerializeIsPlugNPlay() As Boolean
            ' Same for IsPlugNPlay: a serialize test only, since the property is read-only.
            If (Not (Me.IsIsPlugNPlayNull) = True) Then
                Return True
            Else
                Return False
            End If
        End Function

        '''*
        ''' Method to commit the changes from the System.Management.ManagementObject to WMI
        ''' */
        <Browsable(True)> _
        Public Sub CommitObject()
            ' This is the explicit commit to use when AutoCommit is False. On an embedded object
            ' it does nothing.
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Put()
            End If
        End Sub

        '''*
        ''' Method to commit the changes from the System.Management.ManagementObject to WMI
        ''' */
        <Browsable(True)> _
        Public Sub CommitObject(ByVal putOptions As System.Management.PutOptions)
            If (isEmbedded = False) Then
                ' PutOptions lets the caller choose, for example, whether Put may create a new
                ' instance or only update an existing one.
                PrivateLateBoundObject.Put(putOptions)
            End If
        End Sub

        ''' <summary>
        ''' Every constructor path calls this first. The base-object constructor sets isEmbedded to
        ''' True afterward.
        ''' </summary>
        Private Overloads Sub Initialize()
            AutoCommitProp = True
            isEmbedded = False
        End Sub

        ''' <summary>
        ''' Key values go in verbatim between double quotes. For example, keys "P1", "Sc" and
        ''' "Scanner" give
        ''' ROOT\MicrosoftPointOfService:POSDevice.Path="P1",SoName="Sc",Type="Scanner".
        ''' </summary>
        Private Shared Function ConstructPath(ByVal keyPath As String, ByVal keySoName As String, ByVal keyType As String) As String
            Dim strPath As String = "ROOT\MicrosoftPointOfService:POSDevice"
            strPath = String.Concat(strPath, String.Concat(".Path=", String.Concat("""", String.Concat(keyPath, """"))))
            strPath = String.Concat(strPath, String.Concat(",SoName=", String.Concat("""", String.Concat(keySoName, """"))))
            strPath = String.Concat(strPath, String.Concat(",Type=", String.Concat("""", String.Concat(keyType, """"))))
            Return strPath
        End Function

        '''*
        ''' Private method to initialize the WMI object.
        ''' */
        Private Overloads Sub InitializeObject(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            ' Resets AutoCommit and isEmbedded before binding. The class check runs only when a
            ' path is given.
            Initialize()
            If (Not (path) Is Nothing) Then
                If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
            ' The ManagementObject is bound lazily. A path that names POSDevice but no existing
            ' instance passes the check, and the error appears only at the first property read or
            ' Put.
            PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
            ' The system-properties reader and curObj both refer to the new live object.
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        End Sub

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances() As POSDeviceCollection
            ' Passing Nothing for scope, condition and properties means: resolve the scope, no
            ' where clause, all properties.
            Return GetInstances(Nothing, Nothing, Nothing)
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal condition As String) As POSDeviceCollection
            ' The condition becomes the WQL where clause.
            Return GetInstances(Nothing, condition, Nothing)
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal selectedProperties() As String) As POSDeviceCollection
            ' Returns only the listed properties.
            Return GetInstances(Nothing, Nothing, selectedProperties)
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As POSDeviceCollection
            ' Condition and property list without an explicit scope.
            Return GetInstances(Nothing, condition, selectedProperties)
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As POSDeviceCollection
            ' Scope resolution: the argument wins, then StaticScope, then a new local scope on
            ' root\MicrosoftPointOfService. The query overload and CreateInstance use the same
            ' order.
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New ManagementScope()
                    mgmtScope.Path.NamespacePath = "root\MicrosoftPointOfService"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            Dim pathObj As New System.Management.ManagementPath()
            ' Enumerates the class's instances through ManagementClass.GetInstances rather than
            ' through a query.
            pathObj.ClassName = "POSDevice"
            pathObj.NamespacePath = "root\MicrosoftPointOfService"
            Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
            ' Only the default options get EnsureLocatable; options supplied by the caller are
            ' used exactly as given.
            If enumOptions Is Nothing Then
                enumOptions = New EnumerationOptions()
                ' EnsureLocatable makes each returned object carry its path, which the wrappers
                ' need for Put, Delete and InvokeMethod.
                enumOptions.EnsureLocatable = True
            End If
            ' Results are wrapped lazily: each element becomes a POSDevice only when enumerated or
            ' copied.
            Return New POSDeviceCollection(clsObject.GetInstances(enumOptions))
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As POSDeviceCollection
            ' Scope and condition, with all properties.
            Return GetInstances(mgmtScope, condition, Nothing)
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As POSDeviceCollection
            ' Scope and property list, with no condition.
            Return GetInstances(mgmtScope, Nothing, selectedProperties)
        End Function

        '''*
        ''' Static method to obtain a collection of WMI objects.
        ''' */
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As POSDeviceCollection
            ' Same scope resolution order as the enumeration overload.
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New ManagementScope()
                    mgmtScope.Path.NamespacePath = "root\MicrosoftPointOfService"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            ' SelectQuery builds WQL from these parts. For example, condition "Type='Scanner'"
            ' with no property list gives select * from POSDevice where Type='Scanner'.
            Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("POSDevice", condition, selectedProperties))
            Dim enumOptions As New EnumerationOptions()
            ' This overload always forces locatable results and offers no way to pass other
            ' options.
            enumOptions.EnsureLocatable = True
            ObjectSearcher.Options = enumOptions
            ' The query runs when the collection is enumerated; each element is wrapped on access.
            Return New POSDeviceCollection(ObjectSearcher.Get())
        End Function

        '''*
        ''' Static method to create a new instance of the WMI object of this class.
        ''' */
        <Browsable(True)> _
        Public Shared Function CreateInstance() As POSDevice
            ' Resolves the scope from StaticScope or a new local scope on CreatedWmiNamespace; no
            ' scope argument is accepted.
            Dim mgmtScope As ManagementScope = Nothing
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
            ' The path carries only the class name; the scope supplies the namespace.
            Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
            Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
            ' ManagementClass.CreateInstance returns an unsaved instance. Since it is a
            ' ManagementObject, the live-object constructor wraps it, and it exists in WMI only
            ' after CommitObject or an auto-committed setter calls Put.
            Return New POSDevice(tmpMgmtClass.CreateInstance())
        End Function

        '''*
        ''' Deletes the WMI object.
        ''' */
        <Browsable(True)> _
        Public Sub Delete()
            ' Acts directly on the live object, with no AutoCommit or embedded check.
            PrivateLateBoundObject.Delete()
        End Sub

        '*
        ''' Class representing the system properties of the WMI object.
        ''' */
        <TypeConverter(GetType(ExpandableObjectConverter))> _
        Public Class ManagementSystemProperties
            ''' <summary>
            ''' Holds the same object as the outer wrapper. Each getter reads its double-underscore
            ''' system property when called, so values reflect the object at that moment.
            ''' </summary>
            Private PrivateLateBoundObject As System.Management.ManagementBaseObject

            Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
                MyBase.New()
                PrivateLateBoundObject = ManagedObject
            End Sub

            '*
            ''' Property to show the "__GENUS" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property GENUS() As Integer
                Get
                    ' WMI sets __GENUS to 1 for a class and 2 for an instance.
                    Return CType(PrivateLateBoundObject("__GENUS"), Integer)
                End Get
            End Property

            '*
            ''' Property to show the "__CLASS" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property [CLASS]() As String
                Get
                    ' Same value that ManagementClassName and CheckIfProperClass read.
                    Return CType(PrivateLateBoundObject("__CLASS"), String)
                End Get
            End Property

            '*
            ''' Property to show the "__SUPERCLASS" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property SUPERCLASS() As String
                Get
                    ' Name of the immediate parent class, if any.
                    Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
                End Get
            End Property

            '*
            ''' Property to show the "__DYNASTY" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property DYNASTY() As String
                Get
                    ' Name of the top-level class this class derives from.
                    Return CType(PrivateLateBoundObject("__DYNASTY"), String)
                End Get
            End Property

            '*
            ''' Property to show the "__RELPATH" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property RELPATH() As String
                Get
                    ' Relative path holding the class name and key values, like ConstructPath's
                    ' result without the namespace.
                    Return CType(PrivateLateBoundObject("__RELPATH"), String)
                End Get
            End Property

            '*
            ''' Property to show the "__PROPERTY_COUNT" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property PROPERTY_COUNT() As Integer
                Get
                    ' Number of non-system properties on the object.
                    Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
                End Get
            End Property

            '*
            ''' Property to show the "__DERIVATION" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property DERIVATION() As String()
                Get
                    ' Ancestor class list, also scanned by CheckIfProperClass.
                    Return CType(PrivateLateBoundObject("__DERIVATION"), String())
                End Get
            End Property

            '*
            ''' Property to show the "__SERVER" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property SERVER() As String
                Get
                    ' Machine that supplied the object.
                    Return CType(PrivateLateBoundObject("__SERVER"), String)
                End Get
            End Property

            '*
            ''' Property to show the "__NAMESPACE" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property [NAMESPACE]() As String
                Get
                    ' WMI namespace of the object.
                    Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
                End Get
            End Property

            '*
            ''' Property to show the "__PATH" system property.
            ''' */
            <Browsable(True)> _
            Public ReadOnly Property PATH() As String
                Get
                    ' Full path, including server and namespace.
                    Return CType(PrivateLateBoundObject("__PATH"), String)
                End Get
            End Property
        End Class

        'Function to AddName
        Public Sub AddName(ByVal Name As String)
            ' GetMethodParameters fetches the in-parameter object from the class definition, and
            ' InvokeMethod runs the WMI method on this instance. Output parameters are discarded,
            ' and on embedded objects nothing is invoked.
            If (isEmbedded = False) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                inParams = PrivateLateBoundObject.GetMethodParameters("AddName")
                inParams("Name") = Name
                PrivateLateBoundObject.InvokeMethod("AddName", inParams, Nothing)
            End If
        End Sub

        'Function to AddProperty
        Public Sub AddProperty(ByVal Name As String, ByVal Value As String)
            ' Both values go into the in-parameters before the single InvokeMethod call.
            If (isEmbedded = False) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                inParams = PrivateLateBoundObject.GetMethodParameters("AddProperty")
                inParams("Name") = Name
                inParams("Value") = Value
                PrivateLateBoundObject.InvokeMethod("AddProperty", inParams, Nothing)
            End If
        End Sub

        'Function to DeleteName
        Public Sub DeleteName(ByVal Name As String)
            ' Same pattern: fill Name, invoke, ignore output; skipped when embedded.
            If (isEmbedded = False) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                inParams = PrivateLateBoundObject.GetMethodParameters("DeleteName")
                inParams("Name") = Name
                PrivateLateBoundObject.InvokeMethod("DeleteName", inParams, Nothing)
            End If
        End Sub

        'Function to DeleteProperty
        Public Sub DeleteProperty(ByVal Name As String)
            ' Same pattern as DeleteName, for properties.
            If (isEmbedded = False) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                inParams = PrivateLateBoundObject.GetMethodParameters("DeleteProperty")
                inParams("Name") = Name
                PrivateLateBoundObject.InvokeMethod("DeleteProperty", inParams, Nothing)
            End If
        End Sub

        'Function to SetPath
        Public Sub SetPath(ByVal Path As String)
            ' Sends the string to the provider's SetPath method. It does not change the wrapper's
            ' ManagementPath, which only the Path property setter changes.
            If (isEmbedded = False) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                inParams = PrivateLateBoundObject.GetMethodParameters("SetPath")
                inParams("Path") = Path
                PrivateLateBoundObject.InvokeMethod("SetPath", inParams, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Wraps a WMI result collection and converts each element into a POSDevice on demand, so
        ''' no wrappers exist until they are read.
        ''' </summary>
        Public Class POSDeviceCollection
            Implements ICollection

            Private privColObj As ManagementObjectCollection

            Public Sub New(ByVal objCollection As ManagementObjectCollection)
                MyBase.New()
                ' Keeps the WMI collection as given; every member delegates to it.
                privColObj = objCollection
            End Sub

            Public Overridable ReadOnly Property Count() As Integer Implements ICollection.Count
                Get
                    Return privColObj.Count
                End Get
            End Property
            Public Overridable ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
                Get
                    Return privColObj.IsSynchronized
                End Get
            End Property
            Public Overridable ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
                Get
                    ' The lock object is this wrapper, not the inner collection.
                    Return Me
                End Get
            End Property

            ''' <summary>
            ''' First copies the raw ManagementObjects, then replaces each copied slot with a
            ''' POSDevice. The array must therefore accept both types, such as Object(). With index
            ''' 2 and Count 3, slots 2 to 4 are replaced.
            ''' </summary>
            Public Overridable Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
                privColObj.CopyTo(array, index)
                Dim iter As Integer
                For iter = index To index + privColObj.Count - 1
                    array.SetValue(New POSDevice(CType(array.GetValue(iter), System.Management.ManagementObject)), iter)
                Next iter
            End Sub

            Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
                ' Each enumeration gets a fresh adapter over the WMI enumerator.
                Return New POSDeviceEnumerator(privColObj.GetEnumerator())
            End Function

            Public Class POSDeviceEnumerator
                Implements System.Collections.IEnumerator
                Private privObjEnum As ManagementObjectCollection.ManagementObjectEnumerator

                Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                    MyBase.New()
                    privObjEnum = objEnum
                End Sub

                Public Overridable ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                    Get
                        ' Every read of Current builds a new POSDevice through the live-object
                        ' constructor and runs its class check. Two reads therefore give two
                        ' separate wrappers over the same object.
                        Return New POSDevice(CType(privObjEnum.Current, System.Management.ManagementObject))
                    End Get
                End Property

                Public Overridable Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                    ' Moves the underlying WMI enumerator; no wrapper is built until Current is
                    ' read.
                    Return privObjEnum.MoveNext()
                End Function

                Public Overridable Sub Reset() Implements System.Collections.IEnumerator.Reset
                    ' Rewinding is delegated to the WMI enumerator.
                    privObjEnum.Reset()
                End Sub
            End Class
        End Class

        '''*
        ''' Custom type converter for WMI value types, which shows an empty value
        ''' for properties that are NULL.
        ''' */
        Public Class WMIValueTypeConverter
            Inherits TypeConverter

            ''' <summary>
            ''' The converter for the property's own type; every member except ConvertTo forwards to
            ''' it.
            ''' </summary>
            Dim baseConverter As TypeConverter
            Dim baseType As System.Type
            ''' <summary>
            ''' TypeDescriptor passes the property type to a converter whose constructor takes a
            ''' Type. For the Boolean properties here, the result is the standard Boolean converter.
            ''' </summary>
            Public Sub New(ByVal inBaseType As System.Type)
                MyBase.New()
                baseConverter = TypeDescriptor.GetConverter(inBaseType)
                baseType = inBaseType
            End Sub

            ''' <summary>
            ''' Like the overrides below, this one adds no behaviour of its own.
            ''' </summary>
            Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
                Return baseConverter.CanConvertFrom(context, srcType)
            End Function

            Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
                Return baseConverter.CanConvertTo(context, destinationType)
            End Function

            Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
                Return baseConverter.ConvertFrom(context, culture, value)
            End Function

            Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
                Return baseConverter.CreateInstance(context, dictionary)
            End Function

            Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
                Return baseConverter.GetCreateInstanceSupported(context)
            End Function

            Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
                Return baseConverter.GetProperties(context, value, attributeVar)
            End Function

            Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
                Return baseConverter.GetPropertiesSupported(context)
            End Function

            Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
                Return baseConverter.GetStandardValues(context)
            End Function

            Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
                Return baseConverter.GetStandardValuesExclusive(context)
            End Function

            Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
                Return baseConverter.GetStandardValuesSupported(context)
            End Function

            ''' <summary>
            ''' ConvertTo is the only method with its own logic, with three cases: enum types,
            ''' Boolean, and all other types.
            ''' </summary>
            Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
                If (baseType.BaseType Is GetType(System.Enum)) Then
                    ' An enum value that already has the requested type is returned unchanged.
                    If (value.GetType Is destinationType) Then
                        Return value
                    Else
                        ' ShouldSerializeValue calls this class's ShouldSerialize methods, which
                        ' return False when the WMI value is NULL. In that case, with a Nothing
                        ' value, the text is "NULL_ENUM_VALUE".
                        If ((value Is Nothing) AndAlso (Not (context) Is Nothing) AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                            Return "NULL_ENUM_VALUE"
                        Else
                            Return baseConverter.ConvertTo(context, culture, value, destinationType)
                        End If
                    End If
                End If
                ' Boolean case: an empty string only when the value is Nothing and the descriptor
                ' reports nothing to serialize. The getters above return False for NULL, so that
                ' value converts normally.
                If ((baseType Is GetType(Boolean)) AndAlso (baseType.BaseType Is GetType(System.ValueType))) Then
                    If ((value Is Nothing) AndAlso (Not (context) Is Nothing) AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                        Return ""
                    Else
                        Return baseConverter.ConvertTo(context, culture, value, destinationType)
                    End If
                End If
                ' For other types, an empty string whenever the descriptor reports nothing to
                ' serialize, whatever the value; otherwise the base converter decides.
                If ((Not (context) Is Nothing) AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                    Return ""
                Else
                    Return baseConverter.ConvertTo(context, culture, value, destinationType)
                End If
            End Function
        End Class
    End Class
End Namespace
