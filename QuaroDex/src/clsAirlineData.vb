' Keeps an in-memory list of airline entries, each with an identifier, a name, an insert text and
' an optional bitmap, and moves that list to and from an XML file. Entries come in through
' AddEntry or ReadFromXML and go out through Count with GetEntry, or through SaveToXML. Bitmaps
' travel inside the XML as Base64 PNG text, and ReadFromXML accepts the element layout SaveToXML
' writes. Each entry stores its own clone of any bitmap it is given, so the list and its callers
' dispose their images independently.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Xml

Public Class clsAirlineData
    Private m_lstAirlines As List(Of clsAirline)


    Public Sub New()
        m_lstAirlines = New List(Of clsAirline)
    End Sub

    ''' <summary>
    ''' Appends one entry at the end of the list. The bitmap is passed on only when present, because
    ''' the entry's setter calls Clone on its value. The entry keeps a clone, so the caller may
    ''' dispose its own bitmap afterwards.
    ''' </summary>
    Public Sub AddEntry(ByVal strAirlineIdentifier As String,
                        ByVal strAirlineName As String,
                        ByVal strAirlineInsertText As String,
                        ByVal AirlineBitmap As Bitmap)

        Dim newEntry As clsAirline

        newEntry = New clsAirline
        newEntry.AirlineIdentifier = strAirlineIdentifier
        newEntry.AirlineName = strAirlineName
        newEntry.AirlineInsertText = strAirlineInsertText
        If Not (AirlineBitmap Is Nothing) Then
            newEntry.AirlineBitmap = AirlineBitmap
        End If
        m_lstAirlines.Add(newEntry)
    End Sub

    ''' <summary>
    ''' Replaces the whole list with the airlines in the file, which is expected to have an
    ''' AirlineData root with Airline children. An Airline missing Identifier, Name or InsertText is
    ''' skipped, and later ones are still read. Bitmap is optional.
    ''' </summary>
    Public Sub ReadFromXML(ByVal strXmlFilename As String)
        Dim xd As XmlDocument
        Dim xnList As XmlNodeList
        Dim xnCurrentNode As XmlNode
        Dim xnAirlineIdentifier As XmlNode
        Dim xnAirlineName As XmlNode
        Dim xnAirlineInsertText As XmlNode
        Dim xnAirlineBitmap As XmlNode

        ' The old entries' bitmaps are freed before the list is replaced.
        For Each aOldEntry As clsAirline In m_lstAirlines
            If aOldEntry.AirlineBitmap IsNot Nothing Then aOldEntry.AirlineBitmap.Dispose()
        Next
        m_lstAirlines.Clear()
        xd = New XmlDocument
        ' With no resolver set, loading does not fetch external resources that the document refers
        ' to.
        xd.XmlResolver = Nothing
        xd.Load(strXmlFilename)
        xnList = xd.SelectSingleNode("AirlineData").SelectNodes("Airline")

        For Each xnCurrentNode In xnList
            xnAirlineIdentifier = xnCurrentNode.SelectSingleNode("Identifier")
            xnAirlineName = xnCurrentNode.SelectSingleNode("Name")
            xnAirlineInsertText = xnCurrentNode.SelectSingleNode("InsertText")
            xnAirlineBitmap = xnCurrentNode.SelectSingleNode("Bitmap")

            If Not xnAirlineIdentifier Is Nothing And
                    Not xnAirlineName Is Nothing And
                    Not xnAirlineInsertText Is Nothing Then

                Dim newEntry As New clsAirline
                newEntry.AirlineIdentifier = xnAirlineIdentifier.InnerText
                newEntry.AirlineName = xnAirlineName.InnerText
                newEntry.AirlineInsertText = xnAirlineInsertText.InnerText
                If Not xnAirlineBitmap Is Nothing Then
                    Dim bstr As String
                    bstr = xnAirlineBitmap.InnerText
                    ' The Base64 text is decoded into image bytes and loaded as a Bitmap. The
                    ' setter stores its own clone, so bmp and the stream can be disposed when
                    ' these blocks end.
                    Using ms As New MemoryStream(Convert.FromBase64String(bstr))
                        Using bmp As New Bitmap(ms)
                            newEntry.AirlineBitmap = bmp
                        End Using
                    End Using
                End If
                m_lstAirlines.Add(newEntry)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the list, in order, to the file as an AirlineData root with one Airline element per
    ''' entry. A Bitmap element is added only for entries that have an image, re-encoded as PNG
    ''' whatever its source format.
    ''' </summary>
    Public Sub SaveToXML(ByVal strXmlFilename As String)
        Dim xdoc As XmlDocument
        Dim objNode As XmlNode
        Dim nodeAirline As XmlNode
        Dim nodeIdentifier As XmlElement
        Dim nodeInsertText As XmlElement
        Dim nodeName As XmlElement
        Dim myEntry As clsAirline
        Dim ms As MemoryStream
        Dim sBase64 As String
        Dim nodBitmap As XmlNode

        xdoc = New XmlDocument
        objNode = xdoc.CreateElement("AirlineData")
        For Each myEntry In m_lstAirlines
            nodeAirline = xdoc.CreateElement("Airline")
            nodeIdentifier = xdoc.CreateElement("Identifier")
            nodeIdentifier.AppendChild(xdoc.CreateTextNode(myEntry.AirlineIdentifier))
            nodeName = xdoc.CreateElement("Name")
            nodeName.AppendChild(xdoc.CreateTextNode(myEntry.AirlineName))
            nodeInsertText = xdoc.CreateElement("InsertText")
            nodeInsertText.AppendChild(xdoc.CreateTextNode(myEntry.AirlineInsertText))

            nodeAirline.AppendChild(nodeIdentifier)
            nodeAirline.AppendChild(nodeName)
            nodeAirline.AppendChild(nodeInsertText)
            If Not myEntry.AirlineBitmap Is Nothing Then
                ms = New MemoryStream
                Using ms
                    myEntry.AirlineBitmap.Save(ms, ImageFormat.Png)
                    ms.Position = 0
                    sBase64 = Convert.ToBase64String(ms.ToArray)
                    nodBitmap = xdoc.CreateElement("Bitmap")
                    nodBitmap.AppendChild(xdoc.CreateTextNode(sBase64))
                    nodeAirline.AppendChild(nodBitmap)
                End Using
            End If
            objNode.AppendChild(nodeAirline)
        Next
        xdoc.AppendChild(objNode)
        xdoc.Save(strXmlFilename)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return m_lstAirlines.Count
        End Get
    End Property

    ''' <summary>
    ''' Copies the entry at iIndex into the ByRef arguments. An index outside 0..Count-1 returns
    ''' without touching them: with Count = 3, iIndex = 3 fails the iIndex &gt; 2 test, and the
    ''' caller's variables keep their old values. The bitmap comes back as a new clone the caller
    ''' owns, or as Nothing.
    ''' </summary>
    Public Sub GetEntry(ByVal iIndex As Integer,
                        ByRef strAirlineIdentifier As String,
                        ByRef strAirlineName As String,
                        ByRef strAirlineInsertText As String,
                        ByRef AirlineBitmap As Bitmap)

        If iIndex < 0 Or iIndex > Me.Count - 1 Then
            Exit Sub
        End If

        strAirlineIdentifier = m_lstAirlines(iIndex).AirlineIdentifier
        strAirlineName = m_lstAirlines(iIndex).AirlineName
        strAirlineInsertText = m_lstAirlines(iIndex).AirlineInsertText
        If Not m_lstAirlines(iIndex).AirlineBitmap Is Nothing Then
            AirlineBitmap = CType(m_lstAirlines(iIndex).AirlineBitmap.Clone, Bitmap)
        Else
            AirlineBitmap = Nothing
        End If
    End Sub

End Class

Friend Class clsAirline
    Private m_strAirlineIdentifier As String
    Private m_strAirlineName As String
    Private m_strAirlineInsertText As String
    Private m_AirlineBitmap As Bitmap

    Public Property AirlineIdentifier As String
        Get
            Return m_strAirlineIdentifier
        End Get
        Set(value As String)
            m_strAirlineIdentifier = value
        End Set
    End Property

    Public Property AirlineName As String
        Get
            Return m_strAirlineName
        End Get
        Set(value As String)
            m_strAirlineName = value
        End Set
    End Property

    Public Property AirlineInsertText As String
        Get
            Return m_strAirlineInsertText
        End Get
        Set(value As String)
            m_strAirlineInsertText = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning disposes the previous bitmap and stores a clone of the new value, so the entry
    ''' never shares its Bitmap object with a caller. The getter hands out the stored object itself.
    ''' The value must not be Nothing, since Clone is called on it.
    ''' </summary>
    Public Property AirlineBitmap As Bitmap
        Get
            Return m_AirlineBitmap
        End Get
        Set(value As Bitmap)
            If Not m_AirlineBitmap Is Nothing Then
                m_AirlineBitmap.Dispose()
                m_AirlineBitmap = Nothing
            End If
            m_AirlineBitmap = CType(value.Clone, Bitmap)
        End Set
    End Property

    Public Sub New()
        m_strAirlineIdentifier = ""
        m_strAirlineName = ""
        m_strAirlineInsertText = ""
        m_AirlineBitmap = Nothing
    End Sub
End Class
