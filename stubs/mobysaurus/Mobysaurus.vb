' Stand-in for the main thesaurus program, which is another program and not part of this
' project: one empty window with the title that Form1.vb's AppActivate calls look for.
Public Class Mobysaurus
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "Mobysaurus V2.1 - Moby Thesaurus II & Roget's Thesaurus"
    End Sub
End Class
