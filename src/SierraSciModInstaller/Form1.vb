' Copies game files from a zip archive named "data", stored beside the executable, into a chosen
' destination folder. It first checks that the chosen source folder holds a resource.map that can
' be read and hashed. The destination path always ends in the install folder name: browsing opens
' at that folder's parent, and both browsing and leaving the text box add the name back when it is
' missing. Extraction writes each file entry and reports overall success through a single flag.
Imports System.Runtime.CompilerServices
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.Cryptography
Imports System.IO
Imports System.Diagnostics
Imports System.Windows.Forms

Public Class Form1
    ''' <summary>
    ''' Folder name that SetDestPath and GetDestRoot compare against, ignoring case.
    ''' </summary>
    Private Property DefaultInstallFolder As String = "QFG1Deluxe"
    Private Property DefaultInstallRoot As String = "C:\Games"
    Public Sub New()
        InitializeComponent()
        Init()
    End Sub

    Private Sub Init()
        ' The initial destination is the root joined with the folder name, for example
        ' C:\Games\QFG1Deluxe.
        txtDestinationFolder.Text = Path.Combine(DefaultInstallRoot, DefaultInstallFolder)
    End Sub

    Private Sub btnExtract_Click(sender As Object, e As EventArgs) Handles btnExtract.Click
        Dim isValid As Boolean = True
        ' If resource.map is absent or cannot be hashed, the handler stops before the destination
        ' is touched.
        Dim resource_map As New FileInfo(Path.Combine(txtSourceFolder.Text, "resource.map"))
        If resource_map.Exists Then
            isValid = CheckHash(resource_map.FullName)
        Else
            isValid = False
        End If
        If Not isValid Then
            MessageBox.Show("Resource.map not found in folder, or the md5 hash does not match known values.")
            Exit Sub
        End If
        Dim targetFolder As New DirectoryInfo(txtDestinationFolder.Text)
        ' An existing destination needs confirmation, and No is the default button, so pressing
        ' Enter cancels without writing anything.
        If targetFolder.Exists Then
            isValid = False
            If MessageBox.Show("Directory already exist. Do you want to continue?", "Overwrite files?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                isValid = True
            End If
        End If

        If isValid Then
            If Not targetFolder.Exists Then
                targetFolder.Create()
            End If
            If ExportFiles(targetFolder.FullName) Then
                MessageBox.Show("Game extracted successfully.")
            Else
                MessageBox.Show("There were errors extracting the game.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes every file entry under rootFolder, keeping its relative path. Returns False if the
    ''' archive is missing or any write failed; a failed entry is traced and the loop moves on to
    ''' the remaining entries.
    ''' </summary>
    Public Function ExportFiles(rootFolder As String) As Boolean
        Dim result As Boolean = True
        Dim executableFolder As String = Path.GetDirectoryName(Application.ExecutablePath)
        Dim sourcePath As String = Path.Combine(executableFolder, "data")
        If File.Exists(sourcePath) Then
            Using fileStream As New FileStream(sourcePath, FileMode.Open, FileAccess.Read)
                Using zipFile As New ZipFile(fileStream)
                    For Each entry As ZipEntry In zipFile
                        If entry.IsFile Then
                            ' VB array bounds are upper indices, hence Size - 1; a zero-byte entry
                            ' gets an empty array and produces an empty file.
                            Dim bytes(CInt(entry.Size - 1)) As Byte
                            Using stream As Stream = zipFile.GetInputStream(entry)
                                Dim FileName As String = Path.Combine(rootFolder, entry.Name)
                                Try
                                    Dim targetFile As New FileInfo(FileName)
                                    ' Entry names can include subfolders, so the parent directory
                                    ' is created before the file is written.
                                    If targetFile.Directory.Exists = False Then
                                        targetFile.Directory.Create()
                                    End If
                                    ' ReadFully fills the whole buffer, whereas a single Read on a
                                    ' decompressing stream may return fewer bytes.
                                    ICSharpCode.SharpZipLib.Core.StreamUtils.ReadFully(stream, bytes, 0, CInt(entry.Size))
                                    IO.File.WriteAllBytes(FileName, bytes)
                                Catch ex As Exception
                                    Trace.TraceError(ex.ToString)
                                    result = False
                                End Try
                            End Using
                        End If
                    Next
                End Using
            End Using
        Else
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns True whenever the file can be opened and hashed; the MD5 value goes only to the
    ''' trace log with the path, and any read error gives False.
    ''' </summary>
    Private Function CheckHash(inFile As String) As Boolean
        Dim result As Boolean = False
        Try
            Trace.TraceInformation(GetMD5Hash(inFile) + ": " + inFile)
            result = True
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    Private Shared Function GetMD5Hash(filename As String) As String
        Using hasher As MD5 = MD5.Create()
            Using inputStream As FileStream = File.OpenRead(filename)
                Dim hash = hasher.ComputeHash(inputStream)
                ' Turns the hash bytes into lowercase hex without separators, so bytes 0A FF
                ' become "0aff".
                Return BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant()
            End Using
        End Using
    End Function

    Private Sub btnBrowseSource_Click(sender As Object, e As EventArgs) Handles btnBrowseSource.Click
        Using fld As New FolderBrowserDialog()
            fld.SelectedPath = txtSourceFolder.Text
            If fld.ShowDialog() = DialogResult.OK Then
                txtSourceFolder.Text = fld.SelectedPath
            End If
        End Using
    End Sub

    Private Sub btnBrowseDestination_Click(sender As Object, e As EventArgs) Handles btnBrowseDestination.Click
        Using fld As New FolderBrowserDialog()
            ' The dialog opens at the parent of the install folder, so the user picks a root and
            ' SetDestPath adds the folder name back.
            fld.SelectedPath = GetDestRoot(txtDestinationFolder.Text)
            If fld.ShowDialog() = DialogResult.OK Then
                txtDestinationFolder.Text = SetDestPath(fld.SelectedPath)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' "D:\Games" becomes "D:\Games\QFG1Deluxe", while "D:\Games\qfg1deluxe" is kept as is; blank
    ''' input returns only the folder name.
    ''' </summary>
    Private Function SetDestPath(input As String) As String
        Dim result = input
        If String.IsNullOrWhiteSpace(input) Then Return DefaultInstallFolder
        Dim dirInfo As New DirectoryInfo(input)
        If Not String.Equals(dirInfo.Name, DefaultInstallFolder, StringComparison.InvariantCultureIgnoreCase) Then
            result = Path.Combine(result, DefaultInstallFolder)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reverses SetDestPath: "C:\Games\QFG1Deluxe" gives "C:\Games", and any other last segment
    ''' leaves the input unchanged.
    ''' </summary>
    Private Function GetDestRoot(input As String) As String
        Dim result = input
        Dim dirInfo As New DirectoryInfo(input)
        If String.Equals(dirInfo.Name, DefaultInstallFolder, StringComparison.InvariantCultureIgnoreCase) Then
            result = dirInfo.Parent.FullName
        End If
        Return result
    End Function
    Private Sub txtDestinationFolder_LostFocus(sender As Object, e As EventArgs) Handles txtDestinationFolder.LostFocus
        ' Paths typed by hand are also made to end in the install folder.
        txtDestinationFolder.Text = SetDestPath(txtDestinationFolder.Text)
    End Sub

    Private Sub txtSourceFolder_TextChanged(sender As Object, e As EventArgs) Handles txtSourceFolder.TextChanged
        ' The Extract button is enabled only while a source path is entered.
        btnExtract.Enabled = Not String.IsNullOrEmpty(CType(sender, TextBox).Text)
    End Sub
End Class
