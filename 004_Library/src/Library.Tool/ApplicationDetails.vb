Namespace Library.Tool

    ''' <summary>
    ''' Identity of the running program, read from the attributes of its entry assembly (empty when one is missing).
    ''' </summary>
    Public NotInheritable Class ApplicationDetails

        Private Sub New()
        End Sub

        ''' <summary>Company of the program (AssemblyCompany).</summary>
        Public Shared ReadOnly Property CompanyName As String
            Get
                Return GetAttributeText(Of Reflection.AssemblyCompanyAttribute)(Function(a) a.Company)
            End Get
        End Property

        ''' <summary>Title of the program (AssemblyTitle).</summary>
        Public Shared ReadOnly Property ProductTitle As String
            Get
                Return GetAttributeText(Of Reflection.AssemblyTitleAttribute)(Function(a) a.Title)
            End Get
        End Property

        ''' <summary>Version of the program (AssemblyInformationalVersion, else the assembly version).</summary>
        Public Shared ReadOnly Property ProductVersion As String
            Get
                Dim theVersion As String = GetAttributeText(Of Reflection.AssemblyInformationalVersionAttribute)(Function(a) a.InformationalVersion)
                If Len(theVersion) <= 0 AndAlso Reflection.Assembly.GetEntryAssembly() IsNot Nothing Then theVersion = Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString
                Return theVersion
            End Get
        End Property

        ''' <summary>Product name of the program (AssemblyProduct).</summary>
        Public Shared ReadOnly Property ProductName As String
            Get
                Return GetAttributeText(Of Reflection.AssemblyProductAttribute)(Function(a) a.Product)
            End Get
        End Property

        ''' <summary>Description of the program (AssemblyDescription).</summary>
        Public Shared ReadOnly Property ProductDescription As String
            Get
                Return GetAttributeText(Of Reflection.AssemblyDescriptionAttribute)(Function(a) a.Description)
            End Get
        End Property

        ''' <summary>Copyright of the program (AssemblyCopyright).</summary>
        Public Shared ReadOnly Property CopyRightsDetail As String
            Get
                Return GetAttributeText(Of Reflection.AssemblyCopyrightAttribute)(Function(a) a.Copyright)
            End Get
        End Property

        Private Shared Function GetAttributeText(Of T As Attribute)(ByVal theText As Func(Of T, String)) As String
            Dim theAssembly As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If theAssembly Is Nothing Then Return ""
            Dim theAttribute As T = CType(Attribute.GetCustomAttribute(theAssembly, GetType(T)), T)
            Return If(theAttribute Is Nothing, "", If(theText(theAttribute), ""))
        End Function

    End Class

End Namespace
