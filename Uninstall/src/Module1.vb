''' <summary>
''' Holds both form instances so Form2 can hide and close Form1.
''' </summary>
Module Module1
    Public F1 As Form1
    Public F2 As Form2
End Module
