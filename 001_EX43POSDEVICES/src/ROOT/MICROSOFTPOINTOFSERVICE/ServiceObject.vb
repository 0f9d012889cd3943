Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

Namespace ROOT.MICROSOFTPOINTOFSERVICE
    
    '''<summary>
    '''The <see cref="ServiceObject"/> class is a representation of the ServiceObject WMI class</summary>
    Public Class ServiceObject
        Inherits System.ComponentModel.Component
        
        '''<summary>
        '''Private property to hold the WMI namespace in which the class resides.</summary>
        Private Shared CreatedWmiNamespace As String = "ROOT\MicrosoftPointOfService"
        
        '''<summary>
        '''Private property to hold the name of WMI class which created this class.</summary>
        Private Shared CreatedClassName As String = "ServiceObject"
        
        '''<summary>
        '''Private member variable to hold the ManagementScope which is used by the various methods.</summary>
        Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
        
        '''<summary>
        '''System properties of the object.</summary>
        Private PrivateSystemProperties As ManagementSystemProperties
        
        '''<summary>
        '''Holds the underlying lateBound object.</summary>
        Private PrivateLateBoundObject As System.Management.ManagementObject
        
        '''<summary>
        '''Private variable to hold the autocommit setting for this object.</summary>
        Private AutoCommitProp As Boolean
        
        '''<summary>
        '''Holds the embedded object.</summary>
        Private embeddedObj As System.Management.ManagementBaseObject
        
        '''<summary>
        '''The current object.</summary>
        Private curObj As System.Management.ManagementBaseObject
        
        '''<summary>
        '''Flag indicating if the object is an embedded object.</summary>
        Private isEmbedded As Boolean
        
        '''<summary>
        '''Constructor that initializes the object without binding it to a WMI object path.</summary>
        Public Sub New()
            ' Builds an unbound object. A Nothing path skips the class check.
            MyBase.New
            Me.InitializeObject(Nothing, Nothing, Nothing)
        End Sub
        
        '''<summary>
        '''Constructor that binds to the object using default WMI relative path.

        '''The <paramref/><c name="keyName"></c> parameter specifies the value of the <b>
        '''  Name</b>
        ''' attribute of the object's key properties. The <paramref/>
        '''<c name="keyType"></c> parameter specifies the value of the<b>
        '''  Type</b>
        ''' attribute of the object's key properties. A valid WMI relative
        '''path to a <b>ROOT\MicrosoftPointOfService:ServiceObject</b>
        ''' object is:
        ''' <item><description><b>ServiceObject.Name="keyName",Type="keyType"</b></description></item></summary>
        Public Sub New(ByVal keyName As String, ByVal keyType As String)
            MyBase.New
            ' The path is built from the two key values, so the class check passes on its class
            ' name without contacting WMI.
            Me.InitializeObject(Nothing, New System.Management.ManagementPath(ConstructPath(keyName, keyType)), Nothing)
        End Sub
        
        '''<summary>
        '''Constructor that binds to the object using the provided WMI object path.

        '''The <paramref/><c name="mgmtScope"></c> parameter specifies the scope, in
        '''which to execute, the object path. If the specified value of the <paramref/>
        '''<c name="mgmtScope"></c> parameter is <b>null</b>, then the <b>
        '''  System.Management.ManagementScope</b>
        ''' <b><c name="defaultWmiScopePath"></c></b> will be specified in the
        '''execution scope. The <paramref/><c name="keyName"></c> parameter specifies the
        '''value of the <b>Name</b> attribute of the object's key
        '''properties. The <paramref/><c name="keyType"></c> parameter
        '''specifies the value of the <b> Type</b> attribute of the
        '''object's key properties. A valid WMI relative path to a <b>ROOT\MicrosoftPointOfService:ServiceObject</b>
        ''' object is:
        ''' <item><description><b>ServiceObject.Name="keyName",Type="keyType"</b></description></item></summary>
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String, ByVal keyType As String)
            MyBase.New
            Me.InitializeObject(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyName, keyType)), Nothing)
        End Sub
        
        '''<summary>
        '''Constructor that binds to the object using the provided WMI object path.

        '''The <paramref/><c name="path"></c><paramref/><c name="objGetOpt"></c>
        ''' parameter specifies WMI path to a <b>ServiceObject</b> object to bind to object.
        ''' e.g:
        ''' <item><description><b>\root\MicrosoftPointOfService:ServiceObject.Name="keyName",Type="keyType"</b></description></item></summary>
        Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            MyBase.New
            Me.InitializeObject(Nothing, path, getOptions)
        End Sub
        
        '''<summary>
        '''Constructor that binds to the object using the provided WMI object path.

        '''The <paramref/><c name="mgmtScope"></c> parameter specifies the scope in
        '''which to execute the object path. If the specified value of the <paramref/>
        '''<c name="mgmtScope"></c> parameter is <b>null</b>, then the <b>
        '''  System.Management.ManagementScope</b>
        ''' <b><c name="defaultWmiScopePath"></c></b> will be specified in the
        '''execution scope.  The <paramref/><c name="path"></c><paramref/><c name="objGetOpt"></c>
        ''' parameter specifies WMI path to a <b>ROOT\MicrosoftPointOfService:ServiceObject</b>
        ''' object to bind to.
        ''' e.g:
        ''' <item><description><b>\\root\MicrosoftPointOfService:ServiceObject.Name="keyName",Type="keyType"</b></description></item></summary>
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
            MyBase.New
            Me.InitializeObject(mgmtScope, path, Nothing)
        End Sub
        
        '''<summary>
        '''Constructor that binds to the object using the specified WMI object path.

        '''The <paramref/><c name="objPath"></c> parameter specifies WMI path to a <b>ROOT\MicrosoftPointOfService:ServiceObject</b> object to bind to. e.g:
        ''' <item><description><b>\root\MicrosoftPointOfService:ServiceObject.Name="keyName",Type="keyType"</b></description></item></summary>
        Public Sub New(ByVal path As System.Management.ManagementPath)
            MyBase.New
            Me.InitializeObject(Nothing, path, Nothing)
        End Sub
        
        '''<summary>
        '''Constructor that binds to the object using the provided WMI object path.

        '''The <paramref/><c name="mgmtScope"></c> parameter specifies the scope in
        '''which to execute, the object path. If the specified value of the <paramref/>
        '''<c name="mgmtScope"></c> parameter is <b>null</b>, then the <b>
        '''  System.Management.ManagementScope</b>
        ''' <b><c name="defaultWmiScopePath"></c></b> will be specified in the
        '''execution scope.  The <paramref/><c name="objPath"></c><paramref/><c name="objGetOpt"></c> parameter specifies WMI path to a <b>
        '''  ROOT\MicrosoftPointOfService:ServiceObject</b>
        ''' object to bind to. e.g:
        ''' <item><description><b>\root\MicrosoftPointOfService:ServiceObject.Name="keyName",Type="keyType"</b></description></item></summary>
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            MyBase.New
            Me.InitializeObject(mgmtScope, path, getOptions)
        End Sub
        
        '''<summary>
        '''Constructor to bind to a specific ManagementObject</summary>
        Public Sub New(ByVal theObject As System.Management.ManagementObject)
            MyBase.New
            ' Initialize runs first so AutoCommit is True and isEmbedded is False even when the
            ' class check then throws.
            Me.Initialize
            If (Me.CheckIfProperClass(theObject) = True) Then 
                Me.PrivateLateBoundObject = theObject
                Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
                ' Every property getter reads curObj, so both object constructors must set it,
                ' whichever field holds the object.
                Me.curObj = Me.PrivateLateBoundObject
            Else
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End Sub
        
        '''<summary>
        '''Constructor to bind to a generic ManagementBaseObject (normally an embedded object)</summary>
        Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
            MyBase.New
            ' Initialize clears isEmbedded, and this constructor then sets it. From then on Scope
            ' and Path return Nothing, and their setters, CommitObject, AddDevice and DeleteDevice
            ' do nothing, because no late-bound ManagementObject is held.
            Me.Initialize
            If (Me.CheckIfProperClass(theObject) = True) Then 
                Me.embeddedObj = theObject
                Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
                Me.curObj = Me.embeddedObj
                Me.isEmbedded = True
            Else
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End Sub
        
        '''<summary>
        '''Property returning the namespace of the WMI class.</summary>
        <ComponentModel.Browsable(true)>  _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property OriginatingNamespace As String
            Get
                ' Fixed text. It does not follow a scope set through Scope or StaticScope.
                Return "ROOT\MicrosoftPointOfService"
            End Get
        End Property
        
        '''<summary>
        '''Property returning the ManagementClassName of the class.</summary>
        <ComponentModel.BrowsableAttribute(true)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property ManagementClassName() As String
            Get
                ' Falls back to "ServiceObject" when no object is held, when the object has no
                ' class path, or when __CLASS is empty. Before any binding, the class checks
                ' therefore compare against that fixed name.
                Dim strRet As String = CreatedClassName
                If (Not (Me.curObj) Is Nothing) Then 
                    If (Not (Me.curObj.ClassPath) Is Nothing) Then 
                        strRet = CType(Me.curObj("__CLASS"),String)
                        If ((strRet Is Nothing)  _
                                    OrElse (strRet Is String.Empty)) Then 
                            strRet = CreatedClassName
                        End If
                    End If
                End If
                Return strRet
            End Get
        End Property
        
        '''<summary>
        '''Property pointing to an embedded object to get System properties of the
        '''managed object.</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property SystemProperties() As ServiceObject.ManagementSystemProperties
            Get
                Return Me.PrivateSystemProperties
            End Get
        End Property
        
        '''<summary>
        '''Property returning the underlying lateBound object.</summary>
        <ComponentModel.BrowsableAttribute(false)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
            Get
                Return Me.curObj
            End Get
        End Property
        
        '''<summary>
        '''Property to provide the user an access to lateBound object Scopeproperty

        '''This property only applies to a non-static object.  For a static object, refer to
        '''StaticScopeProperty</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public Property Scope() As System.Management.ManagementScope
            Get
                ' An embedded object holds no ManagementObject of its own, so it has no scope to
                ' return or set.
                If (Me.isEmbedded = false) Then 
                    Return Me.PrivateLateBoundObject.Scope
                Else
                    Return Nothing
                End If
            End Get
            Set
                If (Me.isEmbedded = false) Then 
                    Me.PrivateLateBoundObject.Scope = value
                End If
            End Set
        End Property
        
        '''<summary>
        '''Property that controls if the changes made to the object are automatically
        '''commited to the WMI database.  This property only applies to a non-static
        '''object.  For a static object, refer to StaticAutoCommitProperty</summary>
        <ComponentModel.BrowsableAttribute(false)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public Property AutoCommit() As Boolean
            Get
                Return Me.AutoCommitProp
            End Get
            Set
                ' Stores the setting only. Changes are written to WMI when CommitObject is called.
                Me.AutoCommitProp = value
            End Set
        End Property
        
        '''<summary>
        '''Property to access the underlying ManagementScope Path.  This
        '''ManagementScope Path will be used when binding to the managed object
        '''in WMI</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        Public Property Path() As System.Management.ManagementPath
            Get
                If (Me.isEmbedded = false) Then 
                    Return Me.PrivateLateBoundObject.Path
                Else
                    Return Nothing
                End If
            End Get
            Set
                If (Me.isEmbedded = false) Then 
                    ' The new path is checked against the class before assignment. A mismatch
                    ' throws and leaves the old path in place.
                    If (Me.CheckIfProperClass(CType(Nothing,System.Management.ManagementScope), value, CType(Nothing,System.Management.ObjectGetOptions)) <> true) Then 
                        Throw New System.ArgumentException("Class name does not match.")
                    End If
                    Me.PrivateLateBoundObject.Path = value
                End If
            End Set
        End Property
        
        '''<summary>
        '''Property for setting the default scope (namespace) to be used when binding
        '''to the ManagementObject (WMI) object. This enables users to set the scope for all 
        '''objects of this class instance created by the component at once.
        '''
        '''  It is recommended that the user specifies a value of the namespace path and server name (e.g. \\MyServer\root\MicrosoftPointOfService)
        '''  for the object path when the user want to connect remotely to the namespace and its objects.  If you work with a large number
        '''  of WMI objects, it is recommended that you also create a management
        '''  scope and use it when creating objects.  This workaround provides a better performance.
        ''' </summary>
        <ComponentModel.BrowsableAttribute(true)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public Shared Property StaticScope() As System.Management.ManagementScope
            Get
                Return statMgmtScope
            End Get
            Set
                ' This single shared value is used by every GetInstances and CreateInstance call
                ' that gets no scope, across all instances of the class.
                statMgmtScope = value
            End Set
        End Property
        
        ''' <summary>
        ''' True when the WMI value is absent. The member is hidden from the property grid and feeds
        ''' ShouldSerializeCompatibility.
        ''' </summary>
        <ComponentModel.BrowsableAttribute(false)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsCompatibilityNull() As Boolean
            Get
                If (Not (Me.curObj("Compatibility")) Is Nothing) Then 
                    Return false
                End If
                Return true
            End Get
        End Property
        
        '''<summary>
        '''Property: Property denoting the major version of POS for .NET the service object is
        '''compatible with.</summary>
        <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)),  _
         ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("The major version of POS for .NET the service object is compatible with."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Compatibility() As UInteger
            Get
                ' A missing value reads as 0, the same as a stored zero. Use IsCompatibilityNull
                ' to tell the two apart.
                If (Me.curObj("Compatibility") Is Nothing) Then 
                    Return System.Convert.ToUInt32(0)
                Else
                    Return CType(Me.curObj("Compatibility"),UInteger)
                End If
            End Get
        End Property
        
        '''<summary>
        '''Property: A short description of the service object.</summary>
        <ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("A short description of the service object."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Description() As String
            Get
                ' Returns Nothing when the WMI value is absent.
                Return CType(Me.curObj("Description"),String)
            End Get
        End Property
        
        ''' <summary>
        ''' True when the WMI value is absent. The member is hidden from the property grid and feeds
        ''' ShouldSerializeIsLegacy.
        ''' </summary>
        <ComponentModel.BrowsableAttribute(false)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsIsLegacyNull() As Boolean
            Get
                If (Not (Me.curObj("IsLegacy")) Is Nothing) Then 
                    Return false
                End If
                Return true
            End Get
        End Property
        
        '''<summary>
        '''Property: If TRUE, the service object is using a legacy (OPOS) service object. If
        '''FALSE, the device is using a POS for.NET service object.</summary>
        <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)),  _
         ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("If TRUE, the service object is using a legacy (OPOS) service object. If FALSE, the device is using a POS for.NET service object."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsLegacy() As Boolean
            Get
                If (Me.curObj("IsLegacy") Is Nothing) Then 
                    ' A missing value reads as False. IsIsLegacyNull reports whether it was
                    ' missing.
                    Return System.Convert.ToBoolean(0)
                Else
                    Return CType(Me.curObj("IsLegacy"),Boolean)
                End If
            End Get
        End Property
        
        ''' <summary>
        ''' True when the WMI value is absent. The member is hidden from the property grid and feeds
        ''' ShouldSerializeIsPlugNPlay.
        ''' </summary>
        <ComponentModel.BrowsableAttribute(false)>  _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsIsPlugNPlayNull() As Boolean
            Get
                If (Not (Me.curObj("IsPlugNPlay")) Is Nothing) Then 
                    Return false
                End If
                Return true
            End Get
        End Property
        
        '''<summary>
        '''Property: If TRUE, the service object supports Plug and Play.</summary>
        <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)),  _
         ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.DescriptionAttribute("If TRUE, the service object supports Plug and Play."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsPlugNPlay() As Boolean
            Get
                ' A missing value reads as False. IsIsPlugNPlayNull reports whether it was
                ' missing.
                If (Me.curObj("IsPlugNPlay") Is Nothing) Then 
                    Return System.Convert.ToBoolean(0)
                Else
                    Return CType(Me.curObj("IsPlugNPlay"),Boolean)
                End If
            End Get
        End Property
        
        '''<summary>
        '''Property: The name of the service object.</summary>
        <ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("The name of the service object."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Name() As String
            Get
                Return CType(Me.curObj("Name"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: Path of the service object’s assembly.</summary>
        <ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("Path of the service object’s assembly."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Path0() As String
            Get
                ' Reads the WMI property named "Path", the assembly path. The member name Path is
                ' already used by the object-path property above.
                Return CType(Me.curObj("Path"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: The POS Device Class that is implemented by the service object.</summary>
        <ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("The POS Device Class that is implemented by the service object."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Type() As String
            Get
                Return CType(Me.curObj("Type"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: The version of the UPOS standard the service object is implementing.</summary>
        <ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("The version of the UPOS standard the service object is implementing."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property UposVersion() As String
            Get
                Return CType(Me.curObj("UposVersion"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: The version number of the service object’s assembly.</summary>
        <ComponentModel.BrowsableAttribute(true),  _
         ComponentModel.Description("The version number of the service object’s assembly."),  _
         ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Version() As String
            Get
                Return CType(Me.curObj("Version"),String)
            End Get
        End Property
        
        '''<summary>
        '''Private method to perform parameter validation.</summary>
        '''<remarks>
        '''Called by the constructor that takes in a ManagementPath parameter.</remarks>
        Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
            If ((Not (path) Is Nothing)  _
                        AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then 
                Return true
            Else
                ' The class name in the path did not match, so this binds a ManagementObject
                ' through the given scope and options and checks its __CLASS and __DERIVATION
                ' instead. This contacts WMI, and it lets a path that names no class, or names a
                ' derived class, pass.
                Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
            End If
        End Function
        
        '''<summary>
        '''Private method to perform parameter validation.</summary>
        '''<remarks>
        '''Called by the constructors that take in a ManagementBaseObject.</remarks>
        Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
            ' An object passes if its own class is ServiceObject or if ServiceObject appears
            ' anywhere in its __DERIVATION list of ancestor classes. Both tests ignore case and
            ' use the invariant culture.
            If ((Not (theObj) Is Nothing)  _
                        AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then 
                Return true
            Else
                Dim propValue As System.Array = CType(theObj("__DERIVATION"),System.Array)
                If (Not (propValue) Is Nothing) Then 
                    Dim i As Integer = 0
                    Do While (i < propValue.Length)
                        If (String.Compare(CType(propValue.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then 
                            Return true
                        End If
                        i = (i + 1)
                    Loop
                End If
            End If
            Return false
        End Function
        
        '''<summary>
        '''Returns whether the unsigned integer property should be persisted</summary>
        Private Function ShouldSerializeCompatibility() As Boolean
            ' The component model finds ShouldSerialize methods by name, even private ones. Their
            ' result reaches WMIValueTypeConverter through ShouldSerializeValue.
            If (false = Me.IsCompatibilityNull) Then 
                Return true
            End If
            Return false
        End Function
        
        '''<summary>
        '''Returns whether the boolean property should be persisted</summary>
        Private Function ShouldSerializeIsLegacy() As Boolean
            If (false = Me.IsIsLegacyNull) Then 
                Return true
            End If
            Return false
        End Function
        
        '''<summary>
        '''Returns whether the boolean property should be persisted</summary>
        Private Function ShouldSerializeIsPlugNPlay() As Boolean
            If (false = Me.IsIsPlugNPlayNull) Then 
                Return true
            End If
            Return false
        End Function
        
        '''<summary>
        '''Commits the object.</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        Public Sub CommitObject()
            If (Me.isEmbedded = false) Then 
                ' Writes pending property changes, or a new instance, to WMI. For an embedded
                ' object nothing is written.
                Me.PrivateLateBoundObject.Put
            End If
        End Sub
        
        '''<summary>
        '''CommitObject of the object.</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        Public Sub CommitObject(ByVal putOptions As System.Management.PutOptions)
            If (Me.isEmbedded = false) Then 
                Me.PrivateLateBoundObject.Put(putOptions)
            End If
        End Sub
        
        '''<summary>
        '''Initializes member variables</summary>
        Private Sub Initialize()
            ' Defaults shared by every constructor. The embedded constructor overrides isEmbedded
            ' afterwards.
            Me.AutoCommitProp = true
            Me.isEmbedded = false
        End Sub
        
        '''<summary>
        '''Constructs the path for a WMI object.</summary>
        Private Shared Function ConstructPath(ByVal keyName As String, ByVal keyType As String) As String
            Dim strPath As String = "ROOT\MicrosoftPointOfService:ServiceObject"
            ' Both keys are wrapped in double quotes exactly as given. For example, keyName "Abc"
            ' and keyType "Xyz" give
            ' ROOT\MicrosoftPointOfService:ServiceObject.Name="Abc",Type="Xyz". The path needs
            ' both keys to name one instance.
            strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName, """"))))
            strPath = String.Concat(strPath, String.Concat(",Type=", String.Concat("""", String.Concat(keyType, """"))))
            Return strPath
        End Function
        
        '''<summary>
        '''Initializes a new object</summary>
        Private Sub InitializeObject(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            Me.Initialize
            ' The class check runs before the ManagementObject is stored, so a path to another
            ' class throws ArgumentException and the wrapper is never built. A Nothing path skips
            ' the check and leaves an unbound object.
            If ((Not (path) Is Nothing)  _
                        AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then 
                Throw New System.ArgumentException("Class name does not match.")
            End If
            Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        End Sub
        
        '''<summary>
        '''Returns a collection of ServiceObject objects.</summary>
        Public Shared Function GetInstances() As ServiceObject.ServiceObjectCollection
            Return ServiceObject.GetInstances(CType(Nothing,System.Management.ManagementScope), Nothing, CType(Nothing,String()))
        End Function
        
        '''<summary>
        '''Returns a collection of ServiceObject objects satisfying a specified condition.

        '''The input to any overload of this &lt;see cref="GetInstances"&gt; method
        ''' is a WQL (WMI Query Language) condition. This condition is a part of
        ''' a complete WMI query.
        ''' These conditions correspond to what follows the "WHERE" keyword
        ''' in a WMI query. When querying for these objects, the condition string
        ''' can have several formats. The following list shows some of the allowed formats with examples:
        ''' <item><description> &lt;propName&gt; &lt;operator&gt; &lt;constValue&gt; (e.g.
        ''' <b>Name = "Abc"</b>)</description></item><item><description>&lt;propName&gt; &lt;operator&gt;
        ''' &lt;constValue&gt; [AND|OR] &lt;propName&gt; &lt;operator&gt; &lt;constValue&gt;
        ''' [AND|OR]... (e.g. <b>Name = "Abc" OR Name = "Xyz" OR Name = "Pdq"</b>
        ''')</description></item><item><description>&lt;propName&gt; [NOT] LIKE &lt;constValue&gt;
        ''' (e.g. <b>Name LIKE "%bc"</b>)</description></item>
        ''' ==================
        ''' |Operator | Meaning | Operator | Meaning |
        ''' -------------------
        ''' |=|Equal to |&lt;|Less than |
        ''' |&gt;|Greater than |&lt;=|Less than or equal to |
        ''' |&gt;=|Greater than or equal to |!= |Not equal to |
        ''' ==================
        '''For queries using these operators on object references, see WQL Operators with Object References. For more information, see WQL Operators.
        '''</summary>
        Public Shared Function GetInstances(ByVal condition As String) As ServiceObject.ServiceObjectCollection
            Return ServiceObject.GetInstances(CType(Nothing,System.Management.ManagementScope), condition, CType(Nothing,String()))
        End Function
        
        '''<summary>
        '''Returns a collection of ServiceObject objects with only selected properties
        '''loaded.</summary>
        Public Shared Function GetInstances(ByVal selectedProperties() As String) As ServiceObject.ServiceObjectCollection
            Return ServiceObject.GetInstances(CType(Nothing,System.Management.ManagementScope), Nothing, selectedProperties)
        End Function
        
        '''<summary>
        '''Returns a collection of ServiceObject objects with only selected
        '''properties loaded and satisfying specified condition.
        '''Example usage:
        ''' <item><description><b>Dim col = ServiceObject.GetInstances("Name = 
        ''' 'Abc'", New String() {"Name", "Type"})</b></description></item></summary>
        Public Shared Function GetInstances( _
                    ByVal condition As String,  _
                    ByVal selectedProperties() As String) As ServiceObject.ServiceObjectCollection
            Return ServiceObject.GetInstances(CType(Nothing,System.Management.ManagementScope), condition, selectedProperties)
        End Function
        
        '''<summary>
        '''Returns a collection of all ServiceObject objects.</summary>
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ServiceObject.ServiceObjectCollection
            ' Scope order is the argument first, then StaticScope, and only then a new local scope
            ' on root\MicrosoftPointOfService. WMI namespace names ignore case, so this matches
            ' CreatedWmiNamespace.
            Dim tempMgmtScope As System.Management.ManagementScope = mgmtScope
            If (tempMgmtScope Is Nothing) Then 
                If (statMgmtScope Is Nothing) Then 
                    tempMgmtScope = New System.Management.ManagementScope()
                    ' Same namespace as the class path below, so a scope built here and the class
                    ' path agree.
                    tempMgmtScope.Path.NamespacePath = "root\MicrosoftPointOfService"
                Else 
                    tempMgmtScope = statMgmtScope
                End If
            End If
            Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
            pathObj.ClassName = "ServiceObject"
            pathObj.NamespacePath = "root\MicrosoftPointOfService"
            Dim classObj As System.Management.ManagementClass = New System.Management.ManagementClass(tempMgmtScope, pathObj, CType(Nothing,System.Management.ObjectGetOptions))
            ' EnsureLocatable is set only on the default options, so returned objects carry their
            ' paths and can later be committed, deleted or have methods invoked. Options passed in
            ' by the caller are used unchanged.
            If (enumOptions Is Nothing) Then 
                enumOptions = New System.Management.EnumerationOptions()
                enumOptions.EnsureLocatable = true
            End If
            Return New ServiceObject.ServiceObjectCollection(classObj.GetInstances(enumOptions))
        End Function
        
        '''<summary>
        '''Returns a collection of ServiceObject objects satisfying specified condition.</summary>
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ServiceObject.ServiceObjectCollection
            Return ServiceObject.GetInstances(mgmtScope, condition, CType(Nothing,String()))
        End Function
        
        '''<summary>
        '''Returns a collection of ServiceObject objects with only selected
        '''properties loaded.</summary>
        Public Shared Function GetInstances( _
                    ByVal mgmtScope As System.Management.ManagementScope,  _
                    ByVal selectedProperties() As String) As ServiceObject.ServiceObjectCollection
            Return ServiceObject.GetInstances(mgmtScope, Nothing, selectedProperties)
        End Function
        
        '''<summary>
        '''Returns a collection of ServiceObject objects with only selected properties
        '''loaded and satisfying specified condition</summary>
        Public Shared Function GetInstances( _
                    ByVal mgmtScope As System.Management.ManagementScope,  _
                    ByVal condition As String,  _
                    ByVal selectedProperties() As String) As ServiceObject.ServiceObjectCollection
            Dim tempMgmtScope As System.Management.ManagementScope = mgmtScope
            If (tempMgmtScope Is Nothing) Then 
                If (statMgmtScope Is Nothing) Then 
                    tempMgmtScope = New System.Management.ManagementScope()
                    tempMgmtScope.Path.NamespacePath = "root\MicrosoftPointOfService"
                Else 
                    tempMgmtScope = statMgmtScope
                End If
            End If
            ' A Nothing condition selects every instance and a Nothing property list selects every
            ' property. When only some properties are selected, the others read as Nothing here,
            ' so Compatibility reads 0 and IsLegacy and IsPlugNPlay read False for them.
            Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(tempMgmtScope, New System.Management.SelectQuery("ServiceObject", condition, selectedProperties))
            Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions()
            ' Locatable results are needed because each result becomes a ServiceObject that may
            ' call Put, Delete or InvokeMethod.
            enumOptions.EnsureLocatable = true
            objectSearcher.Options = enumOptions
            Return New ServiceObject.ServiceObjectCollection(objectSearcher.Get)
        End Function
        
        '''<summary>
        '''Creates a new instance of the ServiceObject Object</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        Public Shared Function CreateInstance() As ServiceObject
            ' Uses StaticScope when it is set, otherwise a local scope on the class namespace. The
            ' new instance exists only in memory until CommitObject writes it with Put.
            Dim mgmtScope As System.Management.ManagementScope = Nothing
            If (statMgmtScope Is Nothing) Then 
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
            Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
            Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, CType(Nothing,System.Management.ObjectGetOptions))
            ' CreateInstance returns a ManagementObject, so the non-embedded constructor runs and
            ' CommitObject, AddDevice and DeleteDevice act on it.
            Return New ServiceObject(tmpMgmtClass.CreateInstance)
        End Function
        
        '''<summary>
        '''Deletes the WMI object represented by this instance.</summary>
        <ComponentModel.BrowsableAttribute(True)>  _
        Public Sub Delete()
            ' Removes the WMI instance itself, not just this wrapper.
            Me.PrivateLateBoundObject.Delete
        End Sub
        
        Public Sub AddDevice(ByVal Path As String)
            If (Me.isEmbedded = False) Then 
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                ' Reads the in-parameter object of the WMI method AddDevice, whose single input is
                ' named "Path". For an embedded object the call is skipped without error. Failure
                ' shows only as an exception from InvokeMethod, because the out-parameters are not
                ' read.
                inParams = Me.PrivateLateBoundObject.GetMethodParameters("AddDevice")
                inParams("Path") = Path
                'Execute method
                Me.PrivateLateBoundObject.InvokeMethod("AddDevice", inParams, Nothing)
            End If
        End Sub
        
        Public Sub DeleteDevice(ByVal Path As String)
            If (Me.isEmbedded = False) Then 
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                ' Same pattern as AddDevice, for the WMI method DeleteDevice. Nothing happens when
                ' the object is embedded.
                inParams = Me.PrivateLateBoundObject.GetMethodParameters("DeleteDevice")
                inParams("Path") = Path
                'Execute method
                Me.PrivateLateBoundObject.InvokeMethod("DeleteDevice", inParams, Nothing)
            End If
        End Sub
        
        '''<summary>
        '''Enumerator implementation for enumerating instances of the class.</summary>
        Public Class ServiceObjectCollection
            Implements System.Collections.ICollection
            
            Private privColObj As System.Management.ManagementObjectCollection
            
            ''' <summary>
            ''' Keeps the WMI result collection and wraps each item as a ServiceObject only when it
            ''' is enumerated or copied.
            ''' </summary>
            Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
                MyBase.New
                Me.privColObj = objCollection
            End Sub
            
            Public Overridable ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
                Get
                    Return Me.privColObj.Count
                End Get
            End Property
            
            Public Overridable ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
                Get
                    Return Me.privColObj.IsSynchronized
                End Get
            End Property
            
            Public Overridable ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
                Get
                    ' Locks taken on SyncRoot use this wrapper, not the inner WMI collection.
                    Return Me
                End Get
            End Property
            
            Public Overridable Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
                ' The inner collection first fills the array with ManagementObjects, and each slot
                ' is then replaced with a ServiceObject. The array's element type must accept
                ' both, for example Object.
                Me.privColObj.CopyTo(array, index)
                Dim nCtr As Integer
                For nCtr = index To (index + Me.privColObj.Count - 1)
                    array.SetValue(New ServiceObject(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
                Next
            End Sub
            
            Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
                Return New ServiceObjectEnumerator(Me.privColObj.GetEnumerator())
            End Function
            
            Public Class ServiceObjectEnumerator
                Implements System.Collections.IEnumerator
                
                Private privObjEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
                
                Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                    MyBase.New
                    Me.privObjEnum = objEnum
                End Sub
                
                Public Overridable ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                    Get
                        ' Each read of Current builds a new ServiceObject over the same
                        ' ManagementObject, so two reads give different wrapper instances.
                        Return New ServiceObject(CType(Me.privObjEnum.Current,System.Management.ManagementObject))
                    End Get
                End Property
                
                Public Overridable Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                    Return Me.privObjEnum.MoveNext
                End Function
                
                Public Overridable Sub Reset() Implements System.Collections.IEnumerator.Reset
                    Me.privObjEnum.Reset
                End Sub
            End Class
        End Class
        
        '''<summary>
        '''The WMIValueTypeConverter is used to convert the values of simple built-in WMI types.</summary>
        Public Class WMIValueTypeConverter
            Inherits TypeConverter
            
            Private baseConverter As TypeConverter
            
            Private baseType As System.Type
            
            ''' <summary>
            ''' The TypeConverter attribute passes the property's type to this constructor. All
            ''' conversions then go to that type's default converter, except the handling of absent
            ''' values in ConvertTo.
            ''' </summary>
            Public Sub New(ByVal inBaseType As System.Type)
                MyBase.New
                Me.baseConverter = TypeDescriptor.GetConverter(inBaseType)
                Me.baseType = inBaseType
            End Sub
            
            Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
                Return Me.baseConverter.CanConvertFrom(context, srcType)
            End Function
            
            Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
                Return Me.baseConverter.CanConvertTo(context, destinationType)
            End Function
            
            Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
                Return Me.baseConverter.ConvertFrom(context, culture, value)
            End Function
            
            Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
                Return Me.baseConverter.CreateInstance(context, dictionary)
            End Function
            
            Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetCreateInstanceSupported(context)
            End Function
            
            Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
                Return Me.baseConverter.GetProperties(context, value, attributeVar)
            End Function
            
            Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetPropertiesSupported(context)
            End Function
            
            Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
                Return Me.baseConverter.GetStandardValues(context)
            End Function
            
            Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetStandardValuesExclusive(context)
            End Function
            
            Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetStandardValuesSupported(context)
            End Function
            
            Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
                If (Me.baseType.BaseType Is GetType(System.Enum)) Then 
                    If (value.GetType Is destinationType) Then 
                        Return value
                    End If
                    If ((value Is Nothing)  _
                                AndAlso (Not (context) Is Nothing)  _
                                AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then 
                        ' For enum types, an absent value that should not be serialized becomes
                        ' this marker text instead of an enum name.
                        Return "NULL_ENUM_VALUE"
                    End If
                    Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
                End If
                If ((Me.baseType Is GetType(Boolean))  _
                            AndAlso (Me.baseType.BaseType Is GetType(System.ValueType))) Then 
                    ' For Boolean properties, an absent value that should not be serialized is
                    ' shown as empty text instead of False.
                    If ((value Is Nothing)  _
                                AndAlso (Not (context) Is Nothing)  _
                                AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then 
                        Return ""
                    End If
                    Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
                End If
                ' For other types, a property that should not be serialized shows as empty text.
                ' For example, a missing Compatibility shows blank instead of 0.
                If ((Not (context) Is Nothing)  _
                            AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then 
                    Return ""
                End If
                Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
            End Function
        End Class
        
        '''<summary>
        '''Represents System properties of the ManagementObject</summary>
        <TypeConverter(GetType(ExpandableObjectConverter))>  _
        Public Class ManagementSystemProperties
            
            ''' <summary>
            ''' Reads the WMI system properties, whose names start with two underscores, from the
            ''' same object the wrapper holds. The same object is shared, not copied.
            ''' </summary>
            Private PrivateLateBoundObject As System.Management.ManagementBaseObject
            
            Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
                MyBase.New
                Me.PrivateLateBoundObject = ManagedObject
            End Sub
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property GENUS() As Integer
                Get
                    ' A missing __GENUS converts to 0.
                    Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property [CLASS]() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property SUPERCLASS() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property DYNASTY() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property RELPATH() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property PROPERTY_COUNT() As Integer
                Get
                    Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property DERIVATION() As String()
                Get
                    ' __DERIVATION lists the ancestor classes that CheckIfProperClass also
                    ' searches.
                    Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property SERVER() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property [NAMESPACE]() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
                End Get
            End Property
            
            <System.ComponentModel.BrowsableAttribute(True)>  _
            Public ReadOnly Property PATH() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__PATH"),String)
                End Get
            End Property
        End Class
    End Class
End Namespace
