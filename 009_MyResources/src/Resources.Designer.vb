Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Public Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RES.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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

        Public ReadOnly Property _11199_200() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_11199_200", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _45936() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_45936", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _as() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_as", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _do() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_do", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _in() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_in", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _is() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_is", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _me() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_me", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property _to() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_to", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property accounting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("accounting", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property adalogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adalogo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Add_Appointment_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Add_Appointment_icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property addc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("addc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property addressp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("addressp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ae() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ae", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property af() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("af", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ag() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ag", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ai() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ai", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Akey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Akey", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property al() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("al", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property am() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("am", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property an() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("an", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ao() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ao", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Apat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Apat", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property App() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("App", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property aq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aq", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property arrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property at() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("at", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property au() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("au", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property avast() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("avast", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property AVG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AVG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Avira() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Avira", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property aw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ax() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ax", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property az() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("az", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property b_olive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("b_olive", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ba() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ba", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bb", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bd", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property be() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("be", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bell", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bi", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bj() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bj", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Bone_ico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bone_ico", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property box() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("box", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property br() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("br", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property by() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("by", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property bz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ca() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ca", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property catalonia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("catalonia", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property catLF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("catLF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ccards() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ccards", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ccredit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ccredit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cd", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property chat_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chat_small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property check() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Checked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Checked", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ci() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ci", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cinfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cinfo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property circles() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("circles", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ck", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property claim() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("claim", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property co() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("co", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Comp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Comp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Credit_Card() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Credit_Card", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cube() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cube", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cx", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property cz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property D16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("D16", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property dbB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dbB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property dbst_edmx() As String
            Get
                Return ResourceManager.GetString("dbst_edmx", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property de() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("de", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property delete_17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_17", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Delete_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete_icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property dj() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dj", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property dk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property dm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property doc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("doc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property doctor_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("doctor_icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property DX_edmx() As String
            Get
                Return ResourceManager.GetString("DX_edmx", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ec", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Editing_Edit_icons() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Editing_Edit_icons", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property editlock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editlock", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property editlockover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editlockover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property editover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("editover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ee() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ee", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property eg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property eh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property elec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("elec", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Email_Icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Email_Icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property england() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("england", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property er() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("er", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property err() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("err", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property es() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("es", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property et() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("et", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property europeanunion() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("europeanunion", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property F() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("F", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fam() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fam", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Fdb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fdb", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property FDIlogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FDIlogo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fi", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fj() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fj", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property fr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Frown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Frown", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ga() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ga", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gb", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gd", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gi", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gq", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property gy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property HB2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HB2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property hk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property hm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property hn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property home() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("home", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property hr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ht() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ht", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property hu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property id() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("id", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ie() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ie", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property implant() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("implant", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Infe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Infe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property io() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("io", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property iq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iq", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ir() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ir", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property it() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("it", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Jar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Jar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property jm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property jo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Jobp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Jobp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property jp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kaskpersky() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kaskpersky", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ke() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ke", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ki() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ki", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property km() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("km", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ky() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ky", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property kz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property la() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("la", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property LabRoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LabRoom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property labtooth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("labtooth", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lb", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Lbby() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Lbby", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property LbbyDeep() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LbbyDeep", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lficon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lficon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property li() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("li", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lightning() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lightning", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property login() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("login", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property login2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("login2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property logomain() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logomain", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ls() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ls", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property lv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ly() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ly", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ma() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ma", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property magnifier() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("magnifier", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mail2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mainLF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mainLF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property md() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("md", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Mena() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Mena", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Mobile3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Mobile3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property monc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("monc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property money() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("money", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property monP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("monP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mq", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ms() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ms", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property muser() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("muser", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mx", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property my() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("my", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property mz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property na() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("na", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ne() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ne", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ng() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ng", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ni() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ni", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property no() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("no", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nod32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nod32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property NotConnected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NotConnected", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property notification_warning20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notification_warning20", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property np() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("np", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property nz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ok", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property om() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("om", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pa", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property package2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("package2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Public ReadOnly Property Pager() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Pager", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property paper() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paper", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pat", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property patpay() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patpay", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Pedic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pedic", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Pend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pend", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property per() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("per", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Person() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Person", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ph", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Plist() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Plist", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property printIc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printIc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property PrintPreview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrintPreview", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ps", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property pw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property py() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("py", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property qa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qa", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property quick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("quick", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property re() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("re", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Receipt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Receipt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Receiptic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Receiptic", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property received_stamp_sml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("received_stamp_sml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ReceptionR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReceptionR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Refresh_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh_icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Reminder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reminder", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ro", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Roo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Roo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property rs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ru() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ru", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property rw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sa", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property scotland() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scotland", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sd", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property SDB_edmx() As String
            Get
                Return ResourceManager.GetString("SDB_edmx", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property se() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("se", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sett() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sett", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property settingsgear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settingsgear", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property shop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("shop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property shop1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("shop1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property si() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("si", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property signal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("signal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Public ReadOnly Property signs() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("signs", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property sj() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sj", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property smile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("smile", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property so() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("so", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property st() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("st", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property storage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("storage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property storageR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("storageR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property subs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("subs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property supp_icon_activate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("supp_icon_activate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property sz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T01", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T02", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T03", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T04", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T05() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T05", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T06() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T06", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T07() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T07", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T08() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T08", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T09", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T11", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T13", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T14", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T17", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T18", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T19", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T20", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T21", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T22", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T23", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T24", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T25", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T26", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T27() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T27", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T28", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T29() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T29", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T30", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T31", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property T32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property td() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("td", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tele() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tele", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Telephonep() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Telephonep", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property th() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("th", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tj() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tj", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tooth_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tooth_icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Transfer_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Transfer_icon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property TreatRoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreatRoom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Troo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Troo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property TrtRoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TrtRoom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property tz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_D1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_D1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_D2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_D2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_D3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_D3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_D4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_D4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_S1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_S1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_S2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_S2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_S3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_S3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_S4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_S4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property U_S5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("U_S5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ua() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ua", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ug() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ug", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property um() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("um", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property updategear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("updategear", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property us() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("us", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property uy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("uy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property uz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("uz", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property V() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("V", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property va() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("va", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property vc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ve() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ve", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property vg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vg", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property vi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vi", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property vn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property vu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Waiting_Room() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Waiting_Room", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property wales() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wales", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property war() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("war", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property wat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wat", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property water_drop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("water_drop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property wf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property wi_fi_ann() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wi_fi_ann", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property wi_fi_disconnected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wi_fi_disconnected", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property WindowsDefender() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WindowsDefender", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Winfirewall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Winfirewall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property working() As String
            Get
                Return ResourceManager.GetString("working", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property working2019() As String
            Get
                Return ResourceManager.GetString("working2019", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property working32() As String
            Get
                Return ResourceManager.GetString("working32", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ws() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ws", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xDirectory() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xDirectory", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xDrive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xDrive", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xFile", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xMusic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xMusic", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xPC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xPC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xrayRoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xrayRoom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property xTxt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xTxt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property ye() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ye", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property yt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property za() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("za", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property zm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property zw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
