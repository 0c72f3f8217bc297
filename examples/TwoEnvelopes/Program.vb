Imports PrintEnvelope.PrintEnvelope

' How another program previews and prints a list of envelopes with the library.
Module Program
    <STAThread()>
    Sub Main()
        Dim data(1) As PrintEnvelopeData
        data(0) = New PrintEnvelopeData()
        data(0).FillSampleData()
        data(1) = New PrintEnvelopeData()
        data(1).FillSampleData()
        data(1).ToName = "Петров Пётр Петрович"
        data(1).ToAddr = "ул. Садовая, д. 2, кв. 3, г. Москва"
        data(1).ToIndex = "101000"
        data(1).FromName = "Иванов Иван Иванович"
        data(1).FromAddr = "пр. Мира, д. 5, г. Тула"
        data(1).FromIndex = "300000"

        ShowPrintPreview(Nothing, data)
    End Sub
End Module
