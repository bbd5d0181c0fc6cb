''' <summary>
''' Stand-in for Smart's connector smart11.ucom_invoke_function: the Smart ERP, whose routine
''' uof_sintese imports the XML into its database, can't be had here. It keeps the values it is
''' given, writes what reached it to standard output and answers a Mensagem computed from the XML.
''' </summary>
<System.Runtime.InteropServices.ProgId("smart11.ucom_invoke_function")> _
Public Class ucom_invoke_function
    Private ReadOnly valores As New System.Collections.Generic.Dictionary(Of String, String)

    Public Sub add(ByVal nome As String, ByVal valor As String)
        valores(nome) = valor
    End Sub

    Public Sub invoke(ByVal funcao As String, ByVal biblioteca As String)
        Dim operacao As String = [get]("operacao")
        Dim xml As String = If([get]("xml"), String.Empty)
        Console.WriteLine("{0} operacao={1} xml={2}", funcao, operacao, xml.Replace(vbCr, "").Replace(vbLf, " "))
        Try
            Dim documento As New System.Xml.XmlDocument()
            documento.LoadXml(xml)
            add("Mensagem", String.Format("{0}: XML <{1}> recebido pelo Smart.", operacao, documento.DocumentElement.Name))
        Catch ex As System.Xml.XmlException
            add("Mensagem", String.Format("{0}: XML inválido - {1}", operacao, ex.Message))
        End Try
    End Sub

    Public Function [get](ByVal nome As String) As String
        Dim valor As String = Nothing
        valores.TryGetValue(nome, valor)
        Return valor
    End Function

End Class
