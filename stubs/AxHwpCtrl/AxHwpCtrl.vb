' Stand-in for the ActiveX word-processor control AxHWPCONTROLLib.AxHwpCtrl: a plain
' multi-line text editor with only the members that RedNote calls. A document is kept as
' the text of its file.
Public Class AxHwpCtrl
    Inherits TextBox
    Implements ISupportInitialize

    Public Sub New()
        Multiline = True
        ScrollBars = ScrollBars.Both
    End Sub

    ''' <summary>The ActiveX state from the designer's resources; the stand-in keeps it unused.</summary>
    Public Property OcxState As AxHost.State

    ''' <summary>The real control loads a security module here; the stand-in has none to load.</summary>
    Public Function RegisterModule(ByVal moduleType As String, ByVal moduleData As String) As Boolean
        Return True
    End Function

    Public Function Open(ByVal fileName As String) As Boolean
        Text = IO.File.ReadAllText(fileName)
        Return True
    End Function

    Public Function SaveAs(ByVal fileName As String) As Boolean
        IO.File.WriteAllText(fileName, Text)
        Return True
    End Function

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
