Imports System.IO

''' <summary>
''' Starts MainForm skinned: Example.exe [skins folder] [languages folder] [skin name] [language name].
''' </summary>
Module Program
    <STAThread>
    Sub Main(ByVal args() As String)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim arg = Function(i As Integer, fallback As String) If(args.Length > i, args(i), fallback)
        SkinOption.LoadSkins(arg(0, Path.Combine(here, "skins")))
        SkinOption.LoadLanguages(arg(1, Path.Combine(here, "languages")))
        SkinOption.SetInfo(arg(2, "Default"), arg(3, "English"))
        Dim frm As New MainForm
        SkinOption.ApplySkin(frm)
        Application.Run(frm)
    End Sub
End Module
