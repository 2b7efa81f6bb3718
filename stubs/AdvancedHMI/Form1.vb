' Stand-in for the main window of the HMI program (MfgControl.AdvancedHMI.Form1) that the
' activation window hands over to. That program is not in this repository and is not rebuilt:
' this is a plain empty window, with only what LorlaVex calls (New, Show).
Namespace Global.MfgControl.AdvancedHMI

    Public Class Form1
        Inherits Global.System.Windows.Forms.Form

        Public Sub New()
            Me.Text = "AdvancedHMI"
        End Sub
    End Class
End Namespace
