' Wraps one WMI object of the DeviceProperty class in the ROOT\MicrosoftPointOfService namespace,
' exposing its Name, Path, SoName, Type and Value properties as strings along with its system
' properties. Every constructor passes through a class check that accepts the class itself or any
' class listing it in __DERIVATION, then points curObj at either a bound ManagementObject or an
' embedded ManagementBaseObject, and all value getters read through curObj. Shared GetInstances
' overloads enumerate or query the class and return the results through DevicePropertyCollection,
' whose enumerator wraps each item only when it is read. A shared StaticScope, when set, replaces
' the default namespace scope for those shared calls and for CreateInstance. Writes reach WMI only
' through CommitObject's Put, and only for non-embedded objects.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.TypeConverter
Imports System.Globalization

Namespace ROOT.MICROSOFTPOINTOFSERVICE

    ''' <summary>
    ''' Derives from Component so designers and property grids can show it; the attributes on the
    ''' members below decide which members those tools list and keep them out of designer-serialized
    ''' code.
    ''' </summary>
    Public Class DeviceProperty
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' Gives the double-underscore system properties of the same object that curObj points at;
        ''' each constructor builds a new one.
        ''' </summary>
        Private PrivateSystemProperties As ManagementSystemProperties

        ''' <summary>
        ''' Set only for non-embedded wrappers. Scope, Path, CommitObject and Delete act on this
        ''' field, so it stays Nothing after the ManagementBaseObject constructor.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementObject

        ''' <summary>
        ''' Initialize sets it to True; it is otherwise only read and written through AutoCommit.
        ''' </summary>
        Private AutoCommitProp As Boolean

        Private embeddedObj As ManagementBaseObject

        ''' <summary>
        ''' The object that every value getter reads. It points at PrivateLateBoundObject or at
        ''' embeddedObj, depending on which constructor ran.
        ''' </summary>
        Private curObj As ManagementBaseObject

        ''' <summary>
        ''' True only after the ManagementBaseObject constructor. It makes Scope and Path return
        ''' Nothing, makes their setters do nothing and turns CommitObject into a no-op.
        ''' </summary>
        Private isEmbedded As Boolean

        Private Shared CreatedWmiNamespace As String = "ROOT\MicrosoftPointOfService"

        Private Shared CreatedClassName As String = "DeviceProperty"

        ''' <summary>
        ''' Shared by every instance. While it is Nothing, the shared methods build a fresh scope on
        ''' the point-of-service namespace on each call.
        ''' </summary>
        Private Shared statMgmtScope As ManagementScope = Nothing

        ''' <summary>
        ''' Creates an unbound object; because the path is Nothing, InitializeObject skips the class
        ''' check.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeObject(Nothing, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Builds a key path from the four key values in the format shown at ConstructPath, then
        ''' checks it before binding.
        ''' </summary>
        Public Sub New(ByVal keyName As String, ByVal keyPath As String, ByVal keySoName As String, ByVal keyType As String)
            MyBase.New()
            InitializeObject(Nothing, New System.Management.ManagementPath(DeviceProperty.ConstructPath(keyName, keyPath, keySoName, keyType)), Nothing)
        End Sub

        Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String, ByVal keyPath As String, ByVal keySoName As String, ByVal keyType As String)
            MyBase.New()
            InitializeObject(mgmtScope, New System.Management.ManagementPath(DeviceProperty.ConstructPath(keyName, keyPath, keySoName, keyType)), Nothing)
        End Sub

        Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As ObjectGetOptions)
            MyBase.New()
            InitializeObject(Nothing, path, getOptions)
        End Sub

        Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As system.Management.ManagementPath)
            MyBase.New()
            InitializeObject(mgmtScope, path, Nothing)
        End Sub

        Public Sub New(ByVal path As system.Management.ManagementPath)
            MyBase.New()
            InitializeObject(Nothing, path, Nothing)
        End Sub

        Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As ObjectGetOptions)
            MyBase.New()
            InitializeObject(mgmtScope, path, getOptions)
        End Sub

        ''' <summary>
        ''' VB overload resolution picks this constructor over the ManagementBaseObject one whenever
        ''' the argument's static type is ManagementObject. Query results and CreateInstance
        ''' therefore always produce non-embedded wrappers.
        ''' </summary>
        Public Sub New(ByVal theObject As ManagementObject)
            MyBase.New()
            Initialize()
            If (CheckIfProperClass(theObject) = True) Then
                PrivateLateBoundObject = theObject
                PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
                curObj = PrivateLateBoundObject
            Else
                Throw New ArgumentException("Class name does not match.")
            End If
        End Sub

        ''' <summary>
        ''' Used for ManagementBaseObject values such as embedded objects. Setting isEmbedded here
        ''' disables Scope, Path and CommitObject for this wrapper.
        ''' </summary>
        Public Sub New(ByVal theObject As ManagementBaseObject)
            MyBase.New()
            Initialize()
            If (CheckIfProperClass(theObject) = True) Then
                embeddedObj = theObject
                PrivateSystemProperties = New ManagementSystemProperties(theObject)
                curObj = embeddedObj
                isEmbedded = True
            Else
                Throw New ArgumentException("Class name does not match.")
            End If
        End Sub

        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property OriginatingNamespace() As String
            Get
                Return "ROOT\MicrosoftPointOfService"
            End Get
        End Property

        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property ManagementClassName() As String
            Get
                ' Falls back to the DeviceProperty constant when no object is bound, when the
                ' object has no ClassPath, or when __CLASS gives Nothing or an empty string. Both
                ' CheckIfProperClass overloads compare against this value.
                Dim strRet As String = CreatedClassName
                If (Not (curObj) Is Nothing) Then
                    If (Not (curObj.ClassPath) Is Nothing) Then
                        strRet = CStr(curObj("__CLASS"))
                        If ((Not (strRet) Is Nothing) _
                                    AndAlso (Not (strRet) Is String.Empty)) = False Then
                            strRet = CreatedClassName
                        End If
                    End If
                End If
                Return strRet
            End Get
        End Property

        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SystemProperties() As ManagementSystemProperties
            Get
                Return PrivateSystemProperties
            End Get
        End Property

        <Browsable(False), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property LateBoundObject() As ManagementBaseObject
            Get
                Return curObj
            End Get
        End Property

        ''' <summary>
        ''' Meaningful only for bound objects; for embedded ones the getter returns Nothing and any
        ''' assignment is dropped without error.
        ''' </summary>
        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Property Scope() As ManagementScope
            Get
                If (isEmbedded = False) Then
                    Return PrivateLateBoundObject.Scope
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As ManagementScope)
                If (isEmbedded = False) Then
                    PrivateLateBoundObject.Scope = value
                End If
            End Set
        End Property

        <Browsable(False), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Property AutoCommit() As Boolean
            Get
                Return AutoCommitProp
            End Get
            Set(ByVal value As Boolean)
                AutoCommitProp = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the WMI object path, which is not the device path returned by Path0. Assigning a
        ''' path that fails CheckIfProperClass, run with no scope and no options, throws
        ''' ArgumentException; embedded wrappers ignore the assignment.
        ''' </summary>
        <Browsable(True)> _
        Public Property Path() As ManagementPath
            Get
                If (isEmbedded = False) Then
                    Return PrivateLateBoundObject.Path
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal SetValue As System.Management.ManagementPath)
                If (isEmbedded = False) Then
                    If (CheckIfProperClass(Nothing, SetValue, Nothing) = True) Then
                        PrivateLateBoundObject.Path = SetValue
                    Else
                        Throw New ArgumentException("Class name does not match.")
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' GetInstances and CreateInstance use this value whenever no scope is passed to them;
        ''' changing it does not rebind wrappers that already exist.
        ''' </summary>
        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public Shared Property StaticScope() As ManagementScope
            Get
                Return statMgmtScope
            End Get
            Set(ByVal value As ManagementScope)
                statMgmtScope = value
            End Set
        End Property

        ''' <summary>
        ''' Name, Path0, SoName and Type read the four key properties that ConstructPath writes into
        ''' the object path. Each getter returns Nothing when WMI holds no value, because CType of
        ''' Nothing to String gives Nothing.
        ''' </summary>
        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
         Description("The name of this property.")> _
        Public ReadOnly Property Name() As String
            Get
                Return CType(curObj("Name"), String)
            End Get
        End Property

        ''' <summary>
        ''' Named Path0 because Path already exposes the object's ManagementPath; this getter
        ''' returns the WMI property called Path.
        ''' </summary>
        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
         Description("The path of the physical device.")> _
        Public ReadOnly Property Path0() As String
            Get
                Return CType(curObj("Path"), String)
            End Get
        End Property

        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
         Description("The name of the service object.")> _
        Public ReadOnly Property SoName() As String
            Get
                Return CType(curObj("SoName"), String)
            End Get
        End Property

        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
         Description("The POS device category.")> _
        Public ReadOnly Property Type() As String
            Get
                Return CType(curObj("Type"), String)
            End Get
        End Property

        ''' <summary>
        ''' The only exposed data property outside the key. Like the others it is read-only here, so
        ''' writing it has to go through LateBoundObject.
        ''' </summary>
        <Browsable(True), _
         DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
         Description("The data of this property.")> _
        Public ReadOnly Property Value() As String
            Get
                Return CType(curObj("Value"), String)
            End Get
        End Property

        ''' <summary>
        ''' Runs in two stages. A path whose class name matches, ignoring case, passes without
        ''' building any object. Any other path, such as one without a class name, is turned into a
        ''' ManagementObject from the same scope, path and options, and that object is checked by
        ''' its __CLASS and __DERIVATION values.
        ''' </summary>
        Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
            If ((Not (path) Is Nothing) _
                        AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
                Return True
            Else
                Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
            End If
        End Function

        ''' <summary>
        ''' Accepts the object when its __CLASS matches, or when any entry of __DERIVATION, the list
        ''' of ancestor classes, matches, so instances of derived classes also wrap. Comparisons
        ''' ignore case under the invariant culture, so a __CLASS of devicePROPERTY passes.
        ''' </summary>
        Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
            If ((Not (theObj) Is Nothing) _
                        AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
                Return True
            Else
                Dim arrClasses As Array = CType(theObj("__DERIVATION"), Array)
                If (Not (arrClasses) Is Nothing) Then
                    Dim i As Integer = 0
                    While i < arrClasses.Length
                        If (String.Compare(CType(arrClasses.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                            Return True
                        End If
                        i = (i + 1)
                    End While
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Writes the bound object back with Put. For embedded wrappers nothing is sent, and no
        ''' error reports that.
        ''' </summary>
        <Browsable(True)> _
        Public Sub CommitObject()
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Put()
            End If
        End Sub

        ''' <summary>
        ''' Same as the overload above, but passes the caller's PutOptions through to Put.
        ''' </summary>
        <Browsable(True)> _
        Public Sub CommitObject(ByVal putOptions As PutOptions)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Put(putOptions)
            End If
        End Sub

        ''' <summary>
        ''' Resets the two flags that later steps depend on. Every constructor runs it before curObj
        ''' or either object field is assigned.
        ''' </summary>
        Private Sub Initialize()
            AutoCommitProp = True
            isEmbedded = False
        End Sub

        ''' <summary>
        ''' Key order is fixed. For example, keys A, B, C and D give
        ''' ROOT\MicrosoftPointOfService:DeviceProperty.Name="A",Path="B",SoName="C",Type="D".
        ''' </summary>
        Private Shared Function ConstructPath(ByVal keyName As String, ByVal keyPath As String, ByVal keySoName As String, ByVal keyType As String) As String
            Dim strPath As String = "ROOT\MicrosoftPointOfService:DeviceProperty"
            strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName, """"))))
            strPath = String.Concat(strPath, String.Concat(",Path=", String.Concat("""", String.Concat(keyPath, """"))))
            strPath = String.Concat(strPath, String.Concat(",SoName=", String.Concat("""", String.Concat(keySoName, """"))))
            strPath = String.Concat(strPath, String.Concat(",Type=", String.Concat("""", String.Concat(keyType, """"))))
            Return strPath
        End Function

        ''' <summary>
        ''' Runs the class check before creating the object, so a mismatch throws before any field
        ''' refers to it. Afterwards curObj and PrivateSystemProperties share the new
        ''' ManagementObject, and a Nothing scope or Nothing options go to ManagementObject
        ''' unchanged.
        ''' </summary>
        Private Sub InitializeObject(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
            Initialize()
            If (Not (path) Is Nothing) Then
                If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
            PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        End Sub

        ''' <summary>
        ''' This overload and the condition and property-list overloads all route to the searcher
        ''' overload with a Nothing scope.
        ''' </summary>
        Public Shared Function GetInstances() As DevicePropertyCollection
            Return GetInstances(Nothing, Nothing, Nothing)
        End Function


        Public Shared Function GetInstances(ByVal condition As String) As DevicePropertyCollection
            Return GetInstances(Nothing, condition, Nothing)
        End Function


        Public Shared Function GetInstances(ByVal selectedProperties() As String) As DevicePropertyCollection
            Return GetInstances(Nothing, Nothing, selectedProperties)
        End Function


        Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DevicePropertyCollection
            Return GetInstances(Nothing, condition, selectedProperties)
        End Function


        ''' <summary>
        ''' Enumerates every instance of the class instead of running a query. A Nothing scope
        ''' becomes StaticScope or, when that is unset, a new scope on the point-of-service
        ''' namespace. Default options set EnsureLocatable so that returned objects carry __PATH,
        ''' __SERVER and __NAMESPACE; options supplied by the caller are used exactly as given.
        ''' </summary>
        Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As DevicePropertyCollection
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New ManagementScope
                    mgmtScope.Path.NamespacePath = "root\MicrosoftPointOfService"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            Dim pathObj As New ManagementPath
            pathObj.ClassName = "DeviceProperty"
            pathObj.NamespacePath = "root\MicrosoftPointOfService"
            Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
            If (enumOptions Is Nothing) Then
                enumOptions = New EnumerationOptions
                enumOptions.EnsureLocatable = True
            End If
            Return New DevicePropertyCollection(clsObject.GetInstances(enumOptions))
        End Function


        Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As DevicePropertyCollection
            Return GetInstances(mgmtScope, condition, Nothing)
        End Function


        Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As DevicePropertyCollection
            Return GetInstances(mgmtScope, Nothing, selectedProperties)
        End Function


        ''' <summary>
        ''' Builds a WQL SELECT through SelectQuery. A condition of Name='X' with no property list
        ''' selects all properties of DeviceProperty instances whose Name is X, and a Nothing
        ''' condition returns every instance. Unlike the enumeration overload, this one always
        ''' forces EnsureLocatable. Results are wrapped only when the collection is enumerated or
        ''' copied.
        ''' </summary>
        Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DevicePropertyCollection
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New ManagementScope
                    mgmtScope.Path.NamespacePath = "root\MicrosoftPointOfService"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("DeviceProperty", condition, selectedProperties))
            Dim enumOptions As New EnumerationOptions
            enumOptions.EnsureLocatable = True
            ObjectSearcher.Options = enumOptions
            Return New DevicePropertyCollection(ObjectSearcher.Get)
        End Function

        ''' <summary>
        ''' Spawns a blank instance from the class definition. Nothing exists in WMI until
        ''' CommitObject calls Put, and the key properties can be filled here only through
        ''' LateBoundObject, because this class has no setters for them.
        ''' </summary>
        <Browsable(True)> _
        Public Shared Function CreateInstance() As DeviceProperty
            Dim mgmtScope As ManagementScope = Nothing
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
            ' A path made of only the class name resolves against the scope's namespace.
            Dim mgmtPath As New ManagementPath(DeviceProperty.CreatedClassName)
            Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
            Return New DeviceProperty(tmpMgmtClass.CreateInstance)
        End Function

        ''' <summary>
        ''' Removes the bound instance from WMI through PrivateLateBoundObject.
        ''' </summary>
        <Browsable(True)> _
        Public Sub Delete()
            PrivateLateBoundObject.Delete()
        End Sub

        ''' <summary>
        ''' Holds the raw enumeration or query result and converts items to DeviceProperty only on
        ''' access. Each pass therefore creates new wrappers, and each wrapper runs the class check
        ''' again.
        ''' </summary>
        Public Class DevicePropertyCollection
            Implements ICollection

            Dim privColObj As ManagementObjectCollection

            Public Sub New(ByVal objCollection As ManagementObjectCollection)
                privColObj = objCollection
            End Sub

            ''' <summary>
            ''' Passes through to the inner collection; no wrappers are built.
            ''' </summary>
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

            ''' <summary>
            ''' Returns the wrapper itself rather than the inner collection, so locking on SyncRoot
            ''' does not lock the underlying ManagementObjectCollection.
            ''' </summary>
            Public Overridable ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
                Get
                    Return Me
                End Get
            End Property

            Public Overridable Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
                privColObj.CopyTo(array, index)
                Dim nCtr As Integer
                ' Only the copied slots, from index on, are converted. The array's element type
                ' must accept both ManagementObject and DeviceProperty, such as Object().
                For nCtr = index To index + privColObj.Count - 1
                    ' Each cast needs the slot to hold a ManagementObject, and the value it
                    ' produces selects the non-embedded DeviceProperty constructor.
                    array.SetValue(New DeviceProperty(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
                Next
            End Sub

            ''' <summary>
            ''' Each call starts a new enumerator over the inner collection.
            ''' </summary>
            Public Overridable Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
                Return New DevicePropertyEnumerator(privColObj.GetEnumerator)
            End Function

            ''' <summary>
            ''' Adapter whose Current builds a new DeviceProperty on every read. Two reads of
            ''' Current at the same position give two separate wrappers over one ManagementObject.
            ''' </summary>
            Public Class DevicePropertyEnumerator
                Implements IEnumerator

                Dim privObjEnum As ManagementObjectCollection.ManagementObjectEnumerator

                Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                    privObjEnum = objEnum
                End Sub

                Public Overridable ReadOnly Property Current() As Object Implements IEnumerator.Current
                    Get
                        Return New DeviceProperty(CType(privObjEnum.Current, System.Management.ManagementObject))
                    End Get
                End Property

                Public Overridable Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                    Return privObjEnum.MoveNext
                End Function

                ''' <summary>
                ''' Passed straight to the inner enumerator, so whether rewinding succeeds depends
                ''' on that enumerator.
                ''' </summary>
                Public Overridable Sub Reset() Implements IEnumerator.Reset
                    privObjEnum.Reset()
                End Sub
            End Class
        End Class

        ''' <summary>
        ''' Passes every TypeConverter member to the standard converter for the type given at
        ''' construction, except ConvertTo, which maps values that should not be serialized to
        ''' placeholder output.
        ''' </summary>
        Public Class WMIValueTypeConverter
            Inherits TypeConverter

            Private baseConverter As TypeConverter
            Private baseType As System.Type

            Public Sub New(ByVal inBaseType As System.Type)
                ' The base converter is looked up once here; later calls never query
                ' TypeDescriptor again.
                baseConverter = TypeDescriptor.GetConverter(inBaseType)
                baseType = inBaseType
            End Sub

            Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
                Return baseConverter.CanConvertFrom(context, srcType)
            End Function

            Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
                Return baseConverter.CanConvertTo(context, destinationType)
            End Function

            Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
                Return baseConverter.ConvertFrom(context, culture, value)
            End Function

            Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
                Return baseConverter.CreateInstance(context, dictionary)
            End Function

            Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return baseConverter.GetCreateInstanceSupported(context)
            End Function

            Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
                Return baseConverter.GetProperties(context, value, attributeVar)
            End Function

            Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return baseConverter.GetPropertiesSupported(context)
            End Function

            Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
                Return baseConverter.GetStandardValues(context)
            End Function

            Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return baseConverter.GetStandardValuesExclusive(context)
            End Function

            Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return baseConverter.GetStandardValuesSupported(context)
            End Function

            ''' <summary>
            ''' Chooses one of three cases by baseType: enums, Boolean, and everything else. A
            ''' non-Nothing context is assumed to carry a PropertyDescriptor, since
            ''' ShouldSerializeValue is called on it directly. Every case ends by handing off to the
            ''' base converter.
            ''' </summary>
            Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
                ' Enum types have System.Enum as their BaseType, so this test selects enums only.
                If (baseType.BaseType Is GetType(System.Enum)) Then
                    ' An enum value whose type already equals the target type comes back
                    ' unchanged, without conversion.
                    If ((Not (value) Is Nothing) AndAlso (value.GetType Is destinationType)) Then
                        Return value
                    End If

                    ' A Nothing enum value whose descriptor says not to serialize becomes the
                    ' NULL_ENUM_VALUE marker string, not an empty string.
                    If ((value Is Nothing) _
                                AndAlso (Not (context) Is Nothing) _
                                AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                        Return "NULL_ENUM_VALUE"
                    End If

                    Return baseConverter.ConvertTo(context, culture, value, destinationType)
                End If
                ' Boolean's BaseType is ValueType, so the second test always holds once the first
                ' does.
                If ((baseType Is GetType(System.Boolean) AndAlso baseType.BaseType Is GetType(System.ValueType))) Then

                    ' Boolean gets the same Nothing case as enums, but maps it to an empty string.
                    If ((value Is Nothing) _
                                AndAlso (Not (context) Is Nothing) _
                                AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                        Return ""
                    End If

                    Return baseConverter.ConvertTo(context, culture, value, destinationType)
                End If

                ' For all other types, an empty string is returned whenever the descriptor says
                ' not to serialize, even when value is not Nothing.
                If ((Not (context) Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                    Return ""
                End If

                Return baseConverter.ConvertTo(context, culture, value, destinationType)
            End Function
        End Class

        ''' <summary>
        ''' Read-only view of the wrapped object's double-underscore system properties.
        ''' ExpandableObjectConverter lets a property grid expand it under SystemProperties, and
        ''' each getter reads the object again on every access.
        ''' </summary>
        <TypeConverter(GetType(ExpandableObjectConverter))> _
        Public Class ManagementSystemProperties

            Private PrivateLateBoundObject As ManagementBaseObject

            Public Sub New(ByVal ManagedObject As ManagementBaseObject)
                MyBase.New()
                PrivateLateBoundObject = ManagedObject
            End Sub

            <Browsable(True)> _
            Public ReadOnly Property GENUS() As Integer
                Get
                    ' CType of a Nothing value to Integer yields 0 in VB, whereas the String
                    ' getters pass Nothing through unchanged.
                    Return CType(PrivateLateBoundObject("__GENUS"), Integer)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property [CLASS]() As String
                Get
                    Return CType(PrivateLateBoundObject("__CLASS"), String)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property SUPERCLASS() As String
                Get
                    Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property DYNASTY() As String
                Get
                    Return CType(PrivateLateBoundObject("__DYNASTY"), String)
                End Get
            End Property

            ''' <summary>
            ''' The path within the namespace, whereas PATH below also includes the server and
            ''' namespace.
            ''' </summary>
            <Browsable(True)> _
            Public ReadOnly Property RELPATH() As String
                Get
                    Return CType(PrivateLateBoundObject("__RELPATH"), String)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property PROPERTY_COUNT() As Integer
                Get
                    ' Like GENUS, this gives 0 when the property holds no value.
                    Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property DERIVATION() As String()
                Get
                    ' The same ancestor-class list that CheckIfProperClass scans; it returns
                    ' Nothing when the property holds no value.
                    Return CType(PrivateLateBoundObject("__DERIVATION"), String())
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property SERVER() As String
                Get
                    Return CType(PrivateLateBoundObject("__SERVER"), String)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property [NAMESPACE]() As String
                Get
                    Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
                End Get
            End Property

            <Browsable(True)> _
            Public ReadOnly Property PATH() As String
                Get
                    Return CType(PrivateLateBoundObject("__PATH"), String)
                End Get
            End Property
        End Class
    End Class
End Namespace
