''' <summary>
''' Developer trace window: LoadDebugForm (the debug list) and clsResults (the equation order of an
''' endless loop) show it and write RichTextBox1. The name hides System.Diagnostics.Debug inside
''' RenteRen, which no code uses.
''' </summary>
Public Class Debug

End Class
