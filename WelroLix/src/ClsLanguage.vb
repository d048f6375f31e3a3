Imports System.Xml

Namespace Telratro

    ''' <summary>
    ''' The program's texts in one language, from Languages\&lt;language&gt;.xml in the program
    ''' directory: a Language root with one Text element per key, &lt;Text Key="Main_Titel"&gt;...&lt;/Text&gt;.
    ''' </summary>
    Public Class ClsLanguage
        Private m_strDirectory As String
        Private m_dicTexts As New Dictionary(Of String, String)

        Public Sub New(ByVal strDirectory As String)
            m_strDirectory = strDirectory
        End Sub

        ''' <summary>
        ''' Without a file for the language there are no texts, and every GetText gives its default.
        ''' </summary>
        Public Sub LoadLanguage(ByVal strLanguage As String)
            m_dicTexts.Clear()
            Dim strFile As String = IO.Path.Combine(m_strDirectory, "Languages", strLanguage & ".xml")
            If Not IO.File.Exists(strFile) Then Exit Sub

            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load(strFile)
            For Each xText As XmlNode In xDoc.SelectNodes("/Language/Text")
                m_dicTexts(xText.Attributes("Key").Value) = xText.InnerText
            Next
        End Sub

        Public Function GetText(ByVal strKey As String, ByVal strDefault As String) As String
            Dim strText As String = Nothing
            If m_dicTexts.TryGetValue(strKey, strText) Then
                Return strText
            End If
            Return strDefault
        End Function
    End Class
End Namespace
