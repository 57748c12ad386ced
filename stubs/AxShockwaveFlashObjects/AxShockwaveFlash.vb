' Stand-in for the Flash player's ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash).
' The real control is Windows-only and Mono cannot host ActiveX, so this plain control only
' keeps what the game gives it (OcxState, Movie): it shows nothing and plays no sound.
Namespace AxShockwaveFlashObjects

    Public Class AxShockwaveFlash
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property Movie As String

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
