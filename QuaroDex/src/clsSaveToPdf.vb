Imports System.Drawing.Imaging
Imports System.IO
Imports System.Collections.Generic

''' <summary>
''' Holds one clsPdfTask that both methods share; each job clears it before filling it again.
''' </summary>
Public Class clsSaveToPdf
    Private m_clsPDF As clsPdfTask

    Public Sub New()
        m_clsPDF = New clsPdfTask
    End Sub

    ''' <summary>
    ''' Returns 0 when the print job ran, -2 when an image could not be saved, and -1 when the job's
    ''' Execute did not return 0.
    ''' </summary>
    Public Function Print(ByRef aListOfBitmaps As List(Of Bitmap), strPrinterName As String) As Integer
        '' first delete all temp scanned files
        Dim iReturnCode As Integer = -1
        ' Left-over images are removed first because the -2 exit skips the cleanup at the end.
        ' Files that cannot be deleted are ignored.
        For Each strFile As String In Directory.GetFiles(My.Computer.FileSystem.SpecialDirectories.Temp, "LandatorPrint_*.jpg")
            Try
                File.Delete(strFile)
            Catch ex As Exception

            End Try
        Next

        Dim aListOfJpgFiles As New List(Of String)

        Dim iCnt As Integer = 1
        ' Names use an 8-digit counter starting at 1, so page 12 becomes
        ' LandatorPrint_00000012.jpg and the names sort in page order.
        For Each aBitmap As Bitmap In aListOfBitmaps
            '' construct the target file name
            Dim strTargetName As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "LandatorPrint_" + iCnt.ToString.PadLeft(8, "0"c) + ".jpg")
            Try
                '' save the temp file
                aBitmap.SetResolution(300, 300)
                ' This changes the resolution of the caller's bitmap, not of a copy.
                aBitmap.Save(strTargetName, ImageFormat.Jpeg)
                aListOfJpgFiles.Add(strTargetName)
            Catch ex As Exception
                '' in case of any error, leave immediately
                iReturnCode = -2
                ' This jumps past the job and the cleanup, so files already written stay until the
                ' next call.
                GoTo End_Label
            End Try
            iCnt = iCnt + 1
        Next

        '' no error so far => we can prepare the pdf
        If iReturnCode = -1 Then
            '' clean the pdf class
            m_clsPDF.Clear()
            '' set the task
            m_clsPDF.Task = "multimergefromtiffandprint"
            '' add all JPG files
            For Each strFile As String In aListOfJpgFiles
                m_clsPDF.AddFile(strFile)
            Next

            '' set the error code 
            m_clsPDF.ErrorCode = "0"
            '' add parameters
            m_clsPDF.AddOption(strPrinterName)		'' Printer
            m_clsPDF.AddOption("0")                 '' first page
            ' Options are positional and page indexes start at 0, so three images give first page
            ' 0 and last page 2.
            m_clsPDF.AddOption((aListOfJpgFiles.Count - 1).ToString)	'' last page
            m_clsPDF.AddOption("1")	'' copies

            '' save the job and get it path
            Dim strPathToJob As String = m_clsPDF.SaveAndGetPathToJob()
            '' execute the job
            If (m_clsPDF.Execute(strPathToJob) = 0) Then
                '' job can be removed
                iReturnCode = 0
                Try
                    Directory.Delete(strPathToJob, True)
                Catch ex As Exception

                End Try
            End If
            ' Temp images are deleted whether or not the job succeeded. The job folder is kept
            ' when it failed.
            For Each strFile As String In aListOfJpgFiles
                If (File.Exists(strFile) = True) Then
                    Try
                        File.Delete(strFile)
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
End_Label:
        Return iReturnCode
    End Function

    ''' <summary>
    ''' Return codes are the same as for Print. A target name that already exists is not
    ''' overwritten; a counted name is used instead.
    ''' </summary>
    Public Function SaveMultipleToPDF(ByRef aListOfBitmaps As List(Of MemoryStream), strPDFFilename As String) As Integer
        '' first delete all temp scanned files
        Dim iReturnCode As Integer = -1
        For Each strFile As String In Directory.GetFiles(My.Computer.FileSystem.SpecialDirectories.Temp, "LandatorSaveToPDF_*.tif")
            Try
                File.Delete(strFile)
            Catch ex As Exception

            End Try
        Next

        Dim aListOfTiffFiles As New List(Of String)

        Dim iCnt As Integer = 1
        For Each aMemoryStream As MemoryStream In aListOfBitmaps
            Dim aBitmap As Bitmap = Nothing
            '' construct the target file name
            Try
                ' Built inside the Try, so a stream that holds no image gives -2.
                aBitmap = New Bitmap(aMemoryStream)
                ' This bitmap is built from the stream, so the resolution change does not touch
                ' the caller's data.
                aBitmap.SetResolution(300, 300)
                Dim strTargetName As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\" + "LandatorSaveToPDF_" + iCnt.ToString.PadLeft(8, "0"c) + ".tif"
                Dim aTiffImage As Byte() = clsLibTiffNet.GetTiffImageBytes(aBitmap, False)
                '' save the temp tiff file
                File.WriteAllBytes(strTargetName, aTiffImage)
                aListOfTiffFiles.Add(strTargetName)
            Catch ex As Exception
                '' in case of any error, leave immediately
                iReturnCode = -2
                GoTo End_Label
            Finally
                ' The Finally block also runs when the GoTo leaves the Try, so the bitmap is
                ' disposed on the error path too.
                If (aBitmap IsNot Nothing) Then
                    aBitmap.Dispose()
                End If
            End Try
            iCnt = iCnt + 1
        Next

        '' no error so far => we can prepare the pdf
        If iReturnCode = -1 Then
            '' clean the pdf class
            m_clsPDF.Clear()
            '' set the task
            m_clsPDF.Task = "multimergefromtiff"


            '' filename check
            Dim iCounter As Integer = 0
            ' If scan.pdf and scan_0000.pdf already exist, the loop ends at scan_0001.pdf. The
            ' extension is found in any case, so SCAN.PDF gives SCAN_0000.pdf.
            Dim strPtf As String = Replace(strPDFFilename, ".pdf", "_" + iCounter.ToString().PadLeft(4, "0"c) + ".pdf", Compare:=CompareMethod.Text)
            If File.Exists(strPDFFilename) Then
                While File.Exists(strPtf)
                    iCounter = iCounter + 1
                    strPtf = Replace(strPDFFilename, ".pdf", "_" + iCounter.ToString().PadLeft(4, "0"c) + ".pdf", Compare:=CompareMethod.Text)
                End While
                strPDFFilename = strPtf
            End If

            m_clsPDF.SetTargetPathAndFilename(strPDFFilename)

            '' add all TIFF files
            For Each strFile As String In aListOfTiffFiles
                m_clsPDF.AddFile(strFile)
            Next

            '' set the error code 
            m_clsPDF.ErrorCode = "0"

            '' save the job and get it path
            Dim strPathToJob As String = m_clsPDF.SaveAndGetPathToJob()
            '' execute the job
            If (m_clsPDF.Execute(strPathToJob) = 0) Then
                '' job can be removed
                iReturnCode = 0
                Try
                    Directory.Delete(strPathToJob, True)
                Catch ex As Exception

                End Try
            End If
            For Each strFile As String In aListOfTiffFiles
                If (File.Exists(strFile) = True) Then
                    Try
                        File.Delete(strFile)
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
End_Label:
        Return iReturnCode
    End Function
End Class
