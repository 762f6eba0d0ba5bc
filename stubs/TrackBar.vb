' Stand-in for the Dotnetrix.Controls TrackBar: the plain Windows Forms track bar.
Namespace Global.Dotnetrix.Controls

    Public Class TrackBar
        Inherits System.Windows.Forms.TrackBar
    End Class

End Namespace
