''' <summary>
''' The controls and layout are declared in this class's designer partial.
''' </summary>
Public Class F_VoiceGrammerBuilder

End Class
