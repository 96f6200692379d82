Option Explicit On
Option Strict On
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Math
Imports Newtonsoft.Json
Imports System.Web
Imports System.Text.RegularExpressions


''' <summary>
''' All members are shared. Save failures are logged and swallowed, so callers get no signal that a
''' write failed.
''' </summary>
Public Class FileIO

    ''' <summary>
    ''' Saves the given binary data to the order files folder.
    '''     If the folder for the three character prefix of the order number does not exist, it will create a new one.
    '''     The file will be saved in that folder, named after the order number.
    ''' </summary>
    ''' <param name="sOrderNo">Order number</param>
    ''' <param name="sFileExtension">Extension of the file (must include dot eg .pdf, .txt etc)</param>
    ''' <param name="BinData">Byte array representing the content of the file.</param>
    Public Shared Sub SaveFileOnDisk(sOrderNo As String, sFileExtension As String, BinData As Byte())
        ' These checks run before the Try, so a Nothing argument raises to the caller instead of
        ' being logged.
        If sOrderNo.Trim() = String.Empty OrElse sFileExtension.Trim() = String.Empty Then
            Return
        End If
        If sFileExtension.Trim().ToLower() <> ".pdf" And sFileExtension.Trim().ToLower() <> ".txt" Then
            Return
        End If
        Dim sBfrLevelFolder As String = String.Empty
        Dim sMainFolderPath As String = String.Empty
        Try
            ' Uppercasing makes "abc_123" and "ABC_123" map to the same folder and file.
            sOrderNo = sOrderNo.Trim().ToUpper()
            ' The order number must be three letters, one or more underscores, then exactly three
            ' digits. For example "ABC_123" gives folder "ABC" and file "ABC\ABC_123.pdf".
            Dim r As Regex = New Regex("^[a-zA-Z][a-zA-Z][a-zA-Z][_]+\d{3}$")
            If (r.IsMatch(sOrderNo)) Then

                'BfrLevel is the first three characters of the order number.

                sBfrLevelFolder = sOrderNo.Substring(0, 3)

                'Get the path
                sMainFolderPath = CommonClass.GetPathForOrderFiles()
                ' The prefix is appended with no separator, so the base path must already end with
                ' a backslash.
                sMainFolderPath += sBfrLevelFolder.Trim()

                'Create the filepath
                Dim strFilePath As String = String.Empty
                strFilePath = sMainFolderPath.Trim() & "\" & sOrderNo.Trim() & sFileExtension.Trim()

                'Save the file.
                If Not BinData Is Nothing Then
                    Directory.CreateDirectory(sMainFolderPath)
                    ' FileMode.Create overwrites any existing file for this order and extension.
                    Using fs As FileStream = New FileStream(strFilePath, FileMode.Create, FileAccess.Write)
                        fs.Write(BinData, 0, BinData.Length)
                    End Using
                End If
            End If

        Catch ex As Exception
            'Log error here.
            CommonClass.CreateErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the given xml content (as a string) in the order files folder.
    '''     If the folder for the three character prefix of the order number does not exist, it will create a new one.
    '''     The file will be saved in that folder, named after the order number.
    ''' </summary>
    Public Shared Sub SaveFileOnDisk(sOrderNo As String, sFileExtension As String, sXML As String)
        If sOrderNo.Trim() = String.Empty OrElse sFileExtension.Trim() = String.Empty Then
            Return
        End If
        If sFileExtension.Trim().ToLower() <> ".xml" Then
            Return
        End If

        Dim sBfrLevelFolder As String = String.Empty
        Dim sMainFolderPath As String = String.Empty

        Try

            sOrderNo = sOrderNo.Trim().ToUpper()
            Dim r As Regex = New Regex("^[a-zA-Z][a-zA-Z][a-zA-Z][_]+\d{3}$")
            If (r.IsMatch(sOrderNo)) Then

                'BfrLevel is the first three characters of the order number.

                sBfrLevelFolder = sOrderNo.Substring(0, 3)

                'Get the path
                sMainFolderPath = CommonClass.GetPathForOrderFiles()
                sMainFolderPath += sBfrLevelFolder.Trim()

                'Create the filepath
                Dim strFilePath As String = String.Empty
                strFilePath = sMainFolderPath.Trim() & "\" & sOrderNo.Trim() & sFileExtension.Trim()

                'Save the file.
                If sFileExtension.Trim().ToLower() = ".xml" Then
                    Directory.CreateDirectory(sMainFolderPath)
                    ' This constructor overwrites an existing file and writes UTF-8.
                    Using fs As StreamWriter = New StreamWriter(strFilePath)
                        fs.Write(sXML)
                    End Using
                End If

            End If

        Catch ex As Exception
            'Log error here.
            CommonClass.CreateErrorLog(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Retrieves 'Filename with filepath' for the given Order number and file extension
    ''' </summary>
    ''' <param name="sOrderNo">Order number</param>
    ''' <param name="sFileExtension">Extension of the file (must include dot eg .pdf, .txt etc)</param>
    ''' <returns> The full Path and Fileame</returns>
    Public Shared Function RetrieveFile(sOrderNo As String, sFileExtension As String) As String
        If sOrderNo.Trim() = String.Empty Then
            Return ""
        End If

        If sFileExtension.Trim() = String.Empty Then
            Return ""
        End If

        Dim sBfrLevelFolder As String = String.Empty
        Dim sMainFolderPath As String = String.Empty

        Try
            sOrderNo = sOrderNo.Trim().ToUpper()
            Dim r As Regex = New Regex("^[a-zA-Z][a-zA-Z][a-zA-Z][_]+\d{3}$")
            If Not r.IsMatch(sOrderNo) Then
                Return ""
            End If
            ' Rejecting invalid file name characters keeps the extension from adding path
            ' separators to the result.
            If sFileExtension.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
                Return ""
            End If
            'BfrLevel is the first three characters of the order number.
            sBfrLevelFolder = sOrderNo.Substring(0, 3)
            'Get the path
            Return CommonClass.GetPathForOrderFiles() + sBfrLevelFolder.Trim() & "\" & sOrderNo & sFileExtension
        Catch ex As Exception
            'Log error here.
            CommonClass.CreateErrorLog(ex)
            Return ""
        End Try
    End Function

End Class
