Imports Xunit

' C#.NET and VB.NET code (workflow tools, Development): each grid opens the Codes dialog with 002's editor for its
' language; OK compiles the code (VB through stubs/VBCompiler, on the PATH as the console's start puts it) and
' stores the source with its assembly.
Public Class CodesTests

    Shared Sub New()
        Dim dir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        While dir <> "" AndAlso Not IO.Directory.Exists(IO.Path.Combine(dir, "stubs", "VBCompiler"))
            dir = IO.Path.GetDirectoryName(dir)
        End While
        If dir <> "" Then Environment.SetEnvironmentVariable("PATH", IO.Path.Combine(dir, "stubs", "VBCompiler") & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Private Shared Function Fill(ByVal name As String, Optional ByVal code As String = Nothing) As Action(Of Codes)
        Return Sub(d)
                   d.UserControlCodeEditor1.cmbCodeName.Text = name
                   If code IsNot Nothing Then d.UserControlCodeEditor1.Code = code
                   d.OKBtn.PerformClick()
                   If d.Visible Then d.CancelBtn.PerformClick()
               End Sub
    End Function

    <Theory>
    <InlineData("Development\C#.NET", "C#")>
    <InlineData("Development\VB.NET", "VB.NET")>
    Public Sub CodeIsCompiledAndStoredWithItsAssembly(ByVal node As String, ByVal language As String)
        LoggedIn.AsUser()
        Dim name = Unique("code")
        Dim screen = Open(Of eyeShareGrid.Grid)("WorkflowDesignerTree", node)
        Assert.Empty(WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Assert.Equal(language, ReadBack("SELECT Type FROM TBL_CompiledAssemblies WHERE CodeName = @p0", name))
        Dim assembly = Reflection.Assembly.Load(Convert.FromBase64String(CStr(ReadBack("SELECT CompiledCodeAsString FROM TBL_CompiledAssemblies WHERE CodeName = @p0", name))))
        Assert.NotEmpty(assembly.GetTypes())
        Assert.Equal({"Code name already exists"}, WithDialog(Fill(name), Sub() Click(screen, "Newbtn")))
        Assert.Equal({"Code name is missing"}, WithDialog(Fill(""), Sub() Click(screen, "Newbtn")))
    End Sub

End Class
