' Stand-in for the Internet Explorer ActiveX control (AxSHDocVw.AxWebBrowser) and the few SHDocVw
' and mshtml types that frmJimaku names; neither can be had here and a renderer is not rebuilt.
' It shows nothing: Navigate only keeps the address, and Document stays Nothing.
Namespace Global.AxSHDocVw
    Public Class AxWebBrowser
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event DownloadComplete As EventHandler
        Public OcxState As System.Windows.Forms.AxHost.State
        Public LocationURL As String
        Public Document As Object

        Public Sub Navigate(ByVal URL As String)
            LocationURL = URL
        End Sub

        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As SHDocVw.OLECMDEXECOPT, ByRef pvaIn As Object, ByRef pvaOut As Object)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Global.SHDocVw
    Public Enum OLECMDID
        OLECMDID_ZOOM = 19
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_DONTPROMPTUSER = 2
    End Enum
End Namespace

Namespace Global.mshtml
    Public Interface IHTMLDocument
        ReadOnly Property body() As Object
        Property fgColor() As Object
        Property bgColor() As Object
    End Interface

    Public Interface IHTMLElement2
        Property scrollTop() As Integer
        ReadOnly Property scrollHeight() As Integer
    End Interface
End Namespace
