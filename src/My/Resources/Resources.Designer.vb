Namespace My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Public Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringProtection.StringTable.GetString(19636), GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Public ReadOnly Property AboutMe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19686), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property AutoUpdater() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19704), resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  查找 System.Byte[] 类型的本地化资源。
        '''</summary>
        Public ReadOnly Property CalendarCHT() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19730), resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  查找 System.Byte[] 类型的本地化资源。
        '''</summary>
        Public ReadOnly Property CalendarFile() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19756), resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  查找 System.Byte[] 类型的本地化资源。
        '''</summary>
        Public ReadOnly Property CalendarYear() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19784), resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Public ReadOnly Property editpaste() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19812), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ico0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19834), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property ico1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19846), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property ico2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19858), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property ico3() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19870), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoAddP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19882), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoBtoQ() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19900), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoDate() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19918), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoDelP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19936), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoDtoD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19954), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoFixedP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19972), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSuperPaste() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(19994), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20024), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20048), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol3() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20072), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol4() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20096), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol5() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20120), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol6() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20144), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoSymbol7() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20168), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoTRAIN() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20192), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoVIDEO() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20212), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoWideLO() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20232), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property icoWORD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20254), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property jf() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20272), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property MiddleCenter24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20280), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property MiddleLeft24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20312), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property MiddleRight24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(20340), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property msgContent01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20370), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20404), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20438), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20472), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20506), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20540), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20574), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20608), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20642), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20676), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20710), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20744), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent08CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20778), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgContent08CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20812), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20846), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20888), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20930), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(20972), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21014), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21056), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21098), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21140), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21182), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21224), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21266), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21308), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21350), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileContent07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21392), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21434), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21476), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21518), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21560), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21602), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21644), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21686), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21728), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21770), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21812), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21854), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21896), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21938), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(21980), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert08CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22022), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert08CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22064), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert09CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22106), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert09CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22148), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert10CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22190), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgFileConvert10CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22232), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgMoveFile01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22274), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgMoveFile01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22310), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgMoveFile02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22346), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgMoveFile02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22382), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgMoveFile03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22418), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgMoveFile03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22454), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOpenFile01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22490), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOpenFile01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22526), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOpenFile02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22562), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOpenFile02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22598), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOpenFile03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22634), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOpenFile03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22670), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22706), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22740), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22774), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22808), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22842), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22876), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22910), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgOptions04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22944), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgProtectWindow01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(22978), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgProtectWindow01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23024), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgSaveClose01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23070), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgSaveClose01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23108), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgSaveClose02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23146), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgSaveClose02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23184), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgUpdate05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23222), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgUpdate05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23254), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgUpdate06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23286), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property msgUpdate06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23318), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property QRCode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23350), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property RegisterIco() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23366), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sixdegrees() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23392), resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Public ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23416), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SuppUrl() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23434), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SymbolR01() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23452), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR02() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23474), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR03() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23496), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR04() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23518), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR05() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23540), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR06() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23562), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR07() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23584), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR08() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23606), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR11() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23628), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR13() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23650), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR14() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23672), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR15() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23694), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23716), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR17() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23738), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR18() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23760), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR20() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23782), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR22() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23804), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR23() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23826), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR24() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23848), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR25() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23870), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property SymbolR26() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(StringProtection.StringTable.GetString(23892), resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property ThisVersion() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23914), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23940), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(23982), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24024), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24066), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24108), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24150), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24192), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCharShading04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24234), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24276), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24308), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24340), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24372), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24404), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24436), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24468), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24500), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24532), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24564), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24596), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24628), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24660), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24692), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon08CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24724), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon08CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24756), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon09CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24788), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon09CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24820), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon10CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24852), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtCommon10CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24884), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24916), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24950), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(24984), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25018), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25052), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25086), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25120), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25154), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25188), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtContent05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25222), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtDeleteRecentFileList01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25256), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtDeleteRecentFileList01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25316), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForm47CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25376), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForm47CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25404), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25432), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25462), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25492), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25522), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25552), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25582), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25612), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25642), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25672), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25702), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25732), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25762), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25792), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25822), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms08CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25852), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms08CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25882), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms09CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25912), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms09CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25942), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms10CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(25972), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms10CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26002), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms11CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26032), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms11CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26062), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms12CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26092), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms12CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26122), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms13CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26152), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms13CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26182), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms14CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26212), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms14CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26242), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms15CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26272), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms15CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26302), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms16CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26332), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms16CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26362), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms17CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26392), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms17CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26422), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms18CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26452), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms18CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26482), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms19CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26512), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms19CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26542), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms20CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26572), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms20CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26602), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms21CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26632), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms21CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26662), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms22CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26692), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms22CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26722), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms23CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26752), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms23CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26782), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms24CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26812), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms24CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26842), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms25CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26872), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms25CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26902), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms26CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26932), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms26CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26962), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms27CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(26992), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms27CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27022), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms28CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27052), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms28CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27082), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms29CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27112), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms29CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27142), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms30CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27172), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms30CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27202), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms31CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27232), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms31CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27262), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms32CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27292), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms32CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27322), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms33CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27352), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms33CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27382), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms34CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27412), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms34CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27442), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms35CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27472), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms35CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27502), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms36CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27532), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms36CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27562), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms37CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27592), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms37CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27622), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms38CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27652), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms38CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27682), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms39CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27712), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms39CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27742), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms40CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27772), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms40CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27802), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms41CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27832), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms41CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27862), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms42CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27892), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms42CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27922), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms43CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27952), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms43CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(27982), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms44CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28012), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms44CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28042), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms45CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28072), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms45CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28102), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms46CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28132), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms46CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28162), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms47CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28192), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms47CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28222), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms48CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28252), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms48CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28282), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms49CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28312), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms49CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28342), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms50CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28372), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms50CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28402), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms51CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28432), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms51CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28462), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms52CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28492), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms52CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28522), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms53CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28552), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms53CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28582), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms54CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28612), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtForms54CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28642), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28672), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28710), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions02CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28748), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions02CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28786), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions03CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28824), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions03CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28862), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions04CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28900), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions04CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28938), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions05CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(28976), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions05CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29014), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions06CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29052), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions06CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29090), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29128), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29166), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions08CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29204), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions08CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29242), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions09CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29280), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions09CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29318), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions10CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29356), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions10CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29394), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions11CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29432), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions11CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29470), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions12CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29508), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions12CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29546), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions13CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29584), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions13CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29622), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions14CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29660), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtFunctions14CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29698), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtMyLifeFile07CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29736), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtMyLifeFile07CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29776), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon001CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29816), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon001CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29850), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon002CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29884), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon002CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29918), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon003CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29952), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon003CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(29986), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon004CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30020), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon004CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30054), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon005CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30088), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon005CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30122), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon006CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30156), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon006CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30190), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon007CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30224), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon007CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30258), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon008CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30292), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon008CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30326), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon009CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30360), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon009CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30394), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon010CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30428), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon010CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30462), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon011CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30496), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon011CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30530), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon012CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30564), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon012CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30598), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon013CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30632), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon013CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30666), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon014CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30700), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon014CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30734), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon015CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30768), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon015CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30802), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon016CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30836), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon016CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30870), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon017CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30904), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon017CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30938), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon018CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(30972), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon018CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31006), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon019CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31040), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon019CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31074), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon020CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31108), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon020CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31142), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon021CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31176), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon021CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31210), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon022CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31244), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon022CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31278), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon023CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31312), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon023CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31346), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon024CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31380), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon024CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31414), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon025CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31448), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon025CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31482), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon026CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31516), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon026CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31550), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon027CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31584), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon027CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31618), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon028CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31652), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon028CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31686), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon029CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31720), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon029CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31754), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon030CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31788), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon030CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31822), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon031CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31856), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon031CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31890), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon032CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31924), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon032CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31958), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon033CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(31992), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon033CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32026), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon034CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32060), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon034CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32094), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon035CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32128), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon035CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32162), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon036CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32196), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon036CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32230), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon037CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32264), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon037CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32298), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon038CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32332), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon038CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32366), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon039CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32400), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon039CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32434), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon040CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32468), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon040CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32502), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon041CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32536), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon041CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32570), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon042CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32604), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon042CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32638), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon043CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32672), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon043CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32706), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon044CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32740), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon044CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32774), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon045CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32808), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon045CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32842), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon046CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32876), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon046CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32910), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon047CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32944), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon047CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(32978), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon048CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33012), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon048CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33046), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon049CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33080), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon049CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33114), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon050CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33148), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon050CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33182), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon051CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33216), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon051CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33250), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon052CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33284), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon052CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33318), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon053CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33352), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon053CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33386), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon054CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33420), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon054CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33454), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon055CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33488), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon055CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33522), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon056CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33556), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon056CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33590), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon057CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33624), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon057CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33658), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon058CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33692), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtRibbon058CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33726), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtSaveFile01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33760), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtSaveFile01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33796), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtTransCode01CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33832), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property txtTransCode01CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33870), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UpdateUrlCHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33908), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UpdateUrlCHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33936), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Word_Ribbon_CHS() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33964), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Word_Ribbon_CHT() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(33998), resourceCulture)
            End Get
        End Property

        Public ReadOnly Property WordUI() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(34032), resourceCulture)
            End Get
        End Property
    End Module
End Namespace
