Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>A strongly-typed resource class for PsMessages.resx.</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module PsMessages

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        ''' <summary>Returns the cached ResourceManager instance used by this class.</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PhraseSwapper.PsMessages", GetType(PsMessages).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>Overrides the current thread's CurrentUICulture for lookups through this class.</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CodeCk_001() As String
            Get
                Return ResourceManager.GetString("CodeCk_001", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property doc_001() As String
            Get
                Return ResourceManager.GetString("doc_001", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Fn_001() As String
            Get
                Return ResourceManager.GetString("Fn_001", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Fn_002() As String
            Get
                Return ResourceManager.GetString("Fn_002", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Fn_003() As String
            Get
                Return ResourceManager.GetString("Fn_003", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Fn_004() As String
            Get
                Return ResourceManager.GetString("Fn_004", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Sel_001() As String
            Get
                Return ResourceManager.GetString("Sel_001", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Sel_002() As String
            Get
                Return ResourceManager.GetString("Sel_002", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Sel_003() As String
            Get
                Return ResourceManager.GetString("Sel_003", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property URL_001() As String
            Get
                Return ResourceManager.GetString("URL_001", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property URL_002() As String
            Get
                Return ResourceManager.GetString("URL_002", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_001() As String
            Get
                Return ResourceManager.GetString("lbl_001", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_002() As String
            Get
                Return ResourceManager.GetString("lbl_002", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_003() As String
            Get
                Return ResourceManager.GetString("lbl_003", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_004() As String
            Get
                Return ResourceManager.GetString("lbl_004", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_005() As String
            Get
                Return ResourceManager.GetString("lbl_005", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_006() As String
            Get
                Return ResourceManager.GetString("lbl_006", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_007() As String
            Get
                Return ResourceManager.GetString("lbl_007", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_008() As String
            Get
                Return ResourceManager.GetString("lbl_008", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_009() As String
            Get
                Return ResourceManager.GetString("lbl_009", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_010() As String
            Get
                Return ResourceManager.GetString("lbl_010", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_011() As String
            Get
                Return ResourceManager.GetString("lbl_011", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_012() As String
            Get
                Return ResourceManager.GetString("lbl_012", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_013() As String
            Get
                Return ResourceManager.GetString("lbl_013", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_014() As String
            Get
                Return ResourceManager.GetString("lbl_014", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_015() As String
            Get
                Return ResourceManager.GetString("lbl_015", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_016() As String
            Get
                Return ResourceManager.GetString("lbl_016", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_017() As String
            Get
                Return ResourceManager.GetString("lbl_017", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_018() As String
            Get
                Return ResourceManager.GetString("lbl_018", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_019() As String
            Get
                Return ResourceManager.GetString("lbl_019", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_020() As String
            Get
                Return ResourceManager.GetString("lbl_020", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_021() As String
            Get
                Return ResourceManager.GetString("lbl_021", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_022() As String
            Get
                Return ResourceManager.GetString("lbl_022", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_023() As String
            Get
                Return ResourceManager.GetString("lbl_023", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_024() As String
            Get
                Return ResourceManager.GetString("lbl_024", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_025() As String
            Get
                Return ResourceManager.GetString("lbl_025", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_026() As String
            Get
                Return ResourceManager.GetString("lbl_026", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_027() As String
            Get
                Return ResourceManager.GetString("lbl_027", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_028() As String
            Get
                Return ResourceManager.GetString("lbl_028", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_029() As String
            Get
                Return ResourceManager.GetString("lbl_029", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_030() As String
            Get
                Return ResourceManager.GetString("lbl_030", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_031() As String
            Get
                Return ResourceManager.GetString("lbl_031", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_032() As String
            Get
                Return ResourceManager.GetString("lbl_032", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_033() As String
            Get
                Return ResourceManager.GetString("lbl_033", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_034() As String
            Get
                Return ResourceManager.GetString("lbl_034", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_035() As String
            Get
                Return ResourceManager.GetString("lbl_035", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_036() As String
            Get
                Return ResourceManager.GetString("lbl_036", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_037() As String
            Get
                Return ResourceManager.GetString("lbl_037", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_038() As String
            Get
                Return ResourceManager.GetString("lbl_038", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_039() As String
            Get
                Return ResourceManager.GetString("lbl_039", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_040() As String
            Get
                Return ResourceManager.GetString("lbl_040", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_041() As String
            Get
                Return ResourceManager.GetString("lbl_041", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_043() As String
            Get
                Return ResourceManager.GetString("lbl_043", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_044() As String
            Get
                Return ResourceManager.GetString("lbl_044", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_045() As String
            Get
                Return ResourceManager.GetString("lbl_045", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_046() As String
            Get
                Return ResourceManager.GetString("lbl_046", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_047() As String
            Get
                Return ResourceManager.GetString("lbl_047", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_048() As String
            Get
                Return ResourceManager.GetString("lbl_048", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_049() As String
            Get
                Return ResourceManager.GetString("lbl_049", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_051() As String
            Get
                Return ResourceManager.GetString("lbl_051", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_052() As String
            Get
                Return ResourceManager.GetString("lbl_052", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_053() As String
            Get
                Return ResourceManager.GetString("lbl_053", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_054() As String
            Get
                Return ResourceManager.GetString("lbl_054", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_055() As String
            Get
                Return ResourceManager.GetString("lbl_055", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_056() As String
            Get
                Return ResourceManager.GetString("lbl_056", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_057() As String
            Get
                Return ResourceManager.GetString("lbl_057", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_058() As String
            Get
                Return ResourceManager.GetString("lbl_058", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_059() As String
            Get
                Return ResourceManager.GetString("lbl_059", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_060() As String
            Get
                Return ResourceManager.GetString("lbl_060", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_061() As String
            Get
                Return ResourceManager.GetString("lbl_061", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_063() As String
            Get
                Return ResourceManager.GetString("lbl_063", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_064() As String
            Get
                Return ResourceManager.GetString("lbl_064", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_065() As String
            Get
                Return ResourceManager.GetString("lbl_065", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_066() As String
            Get
                Return ResourceManager.GetString("lbl_066", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_067() As String
            Get
                Return ResourceManager.GetString("lbl_067", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_072() As String
            Get
                Return ResourceManager.GetString("lbl_072", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_073() As String
            Get
                Return ResourceManager.GetString("lbl_073", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_074() As String
            Get
                Return ResourceManager.GetString("lbl_074", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_075() As String
            Get
                Return ResourceManager.GetString("lbl_075", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_076() As String
            Get
                Return ResourceManager.GetString("lbl_076", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_077() As String
            Get
                Return ResourceManager.GetString("lbl_077", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_078() As String
            Get
                Return ResourceManager.GetString("lbl_078", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_079() As String
            Get
                Return ResourceManager.GetString("lbl_079", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property lbl_080() As String
            Get
                Return ResourceManager.GetString("lbl_080", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
