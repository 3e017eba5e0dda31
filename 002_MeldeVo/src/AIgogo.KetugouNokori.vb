''' <summary>
''' Holds the tblNOKORI record stored in ketugou's remaining-periods array MmNOKORI.
''' </summary>
Module AIgogo
    Friend Structure tblNOKORI

        Friend tmpNO As Integer
        Friend tmpLEVEL As Integer

        Friend tmpPoint As Integer

        Friend TWIDE As Byte
    End Structure

End Module
