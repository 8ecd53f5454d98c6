' Stand-in for the CLImprimir library (the ticket printer, a device): each ticket handed in is
' written as text to <start folder>/Impresion.txt.
Imports System.IO
Imports Newtonsoft.Json.Linq

Namespace CLImprimir

    Public Class CLImprimir

        Public Shared ReadOnly Property Archivo As String
            Get
                Return Path.Combine(Application.StartupPath, "Impresion.txt")
            End Get
        End Property

        Public Sub ImprimeBoletos(boletos As Object)
            Dim lista As JToken = If(TypeOf boletos Is JToken, boletos, JToken.FromObject(boletos))
            For Each boleto As JToken In If(TypeOf lista Is JArray, lista, New JArray(lista))
                Dim texto As New Text.StringBuilder("==== BOLETO ====" & Environment.NewLine)
                If TypeOf boleto Is JObject Then
                    For Each campo As JProperty In CType(boleto, JObject).Properties()
                        texto.AppendLine(campo.Name & ": " & campo.Value.ToString())
                    Next
                Else
                    texto.AppendLine(boleto.ToString())
                End If
                File.AppendAllText(Archivo, texto.ToString())
            Next
        End Sub

    End Class

End Namespace
