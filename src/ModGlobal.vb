''' <summary>
''' Holds one FormTermo instance that every caller shares through gRaoTermo.
''' </summary>
Module ModGlobal
    Public gRaoTermo As New FormTermo
End Module
