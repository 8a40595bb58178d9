#Region "Imports"

Imports System.Web
Imports System.IO
Imports System.Security.Cryptography

Imports ICSharpCode
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Checksum
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip.Compression
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams


#End Region

Public Class clsZip

  Public Enum eCompression
    None = 0
    Standard = 5
    Maximum = 10
  End Enum

  Public Structure sFiles
    Public PhysicalFile As String
    Public MappedFile As String
  End Structure


  ' USER INTERFACE

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Used to create a new zip file
  ''' You need to specify the name of the zip file
  ''' </summary>
  ''' <param name="Zip_File">Name of the zip file with its path</param>
  Public Sub New(Zip_File As String, Optional Password As String = "")
    _Zip_File = Zip_File
    _Password = Password
    NbFiles = 0
    Files = New sFiles(NbFiles) {}
  End Sub

  ''' <summary>
  ''' Name of the zipfile
  ''' </summary>
  Public ReadOnly Property ZipFile() As String
    Get
      Return _Zip_File
    End Get
  End Property


  ''' <summary>
  ''' The password to use for the files in the zipfile
  ''' </summary>
  Public Property Password() As String
    Get
      Return _Password
    End Get
    Set(ByVal value As String)
      _Password = value
    End Set
  End Property

  Private _Password As String
  Private _Zip_File As String

  ''' <summary>
  ''' The level of compression to use.
  ''' This value can range from 0 (no compression) to 10 (max).
  ''' Default value is 6
  ''' </summary>
  Private _Compression As eCompression = CType(6, eCompression)

  Public Property Compression() As eCompression
    Get
      Return _Compression
    End Get
    Set(ByVal value As eCompression)
      _Compression = value
    End Set
  End Property

  ''' <summary>
  ''' To add a file to the zip
  ''' </summary>
  ''' <param name="PhysicalFile">Name of the physical file (with its path)</param>
  ''' <param name="MappedFile">Name of the  file as it will appear in the zip file (path omitted)</param>
  Public Sub AddFile(ByVal PhysicalFile As String, Optional ByVal MappedFile As String = "")
    NbFiles += 1
    ReDim Preserve Files(NbFiles)

    If MappedFile = "" Then
      MappedFile = PhysicalFile.Substring(PhysicalFile.LastIndexOf("\") + 1)
    End If
    Files(NbFiles).PhysicalFile = PhysicalFile
    Files(NbFiles).MappedFile = MappedFile
  End Sub


  ''' <summary>
  ''' To add a folder (and all its subfolders) to the zipfile
  ''' </summary>
  ''' <param name="Folder">Name of the folder to add</param>
  ''' <param name="MappedPath">Path as it will appear in the zipfile (without the file name)</param>
  Public Sub AddFolder(ByVal Folder As String, Optional ByVal MappedPath As String = "")
    If MappedPath <> "" AndAlso Not MappedPath.EndsWith("\") Then MappedPath &= "\"

    AddFiles(Folder, MappedPath)

    For Each SubFolders As String In Directory.GetDirectories(Folder)
      AddFolder(SubFolders, MappedPath & SubFolders.Substring(SubFolders.LastIndexOf("\") + 1))
    Next
  End Sub


  ''' <summary>
  ''' To add all the files in a folder (without subfolders) to the zip file
  ''' </summary>
  ''' <param name="Folder">Name of the folder containing files to add</param>
  ''' <param name="MappedPath">Path as it will appear in the zipfile (without the file name)</param>
  Public Sub AddFiles(ByVal Folder As String, Optional ByVal MappedPath As String = "")
    Dim StrArr() As String = Directory.GetFiles(Folder)

    If MappedPath <> "" AndAlso Not MappedPath.EndsWith("\") Then MappedPath &= "\"

    For Each Filename As String In StrArr
      AddFile(Filename, MappedPath & Path.GetFileName(Filename))
    Next
  End Sub


  ''' <summary>
  ''' Creates a simple zip file with only one file
  ''' </summary>
  ''' <param name="Fichier_Zip"></param>
  ''' <param name="Fichier_a_Compresser"></param>
  ''' <param name="Nom_Fichier"></param>
  Public Sub Zipper_Rapide(ByVal Fichier_Zip As String, ByVal Fichier_a_Compresser As String, ByVal Nom_Fichier As String)

    If System.IO.File.Exists(Fichier_Zip) = True Then
      System.IO.File.Delete(Fichier_Zip)
    End If

    Dim __Zip As ICSharpCode.SharpZipLib.Zip.ZipFile
    __Zip = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(Fichier_Zip)
    Try
      __Zip.UseZip64 = UseZip64.Off
      __Zip.BeginUpdate()
      __Zip.Add(Fichier_a_Compresser, Nom_Fichier)
      __Zip.CommitUpdate()
    Finally
      __Zip.Close()
    End Try

  End Sub


  ''' <summary>
  ''' To generate the zip file and save it
  ''' </summary>
  Public Sub CreateZip()

    Dim __FS As FileStream = Nothing
    Dim __Buffer() As Byte
    Dim __LenChunk As Int64
    Dim __FSNewFile As FileStream = Nothing
    Dim __ZipOut As ZipOutputStream
    Dim __NewEntry As ZipEntry
    Dim __Counter As Integer
    Dim __ReadBytes As Integer

    Try

      __FSNewFile = File.Create(_Zip_File)
      __Buffer = New Byte(CInt(TailleTampon)) {}
      __LenChunk = 1
      __ZipOut = New ZipOutputStream(__FSNewFile)

      For i As Integer = 1 To NbFiles

        __FS = New FileStream(Files(i).PhysicalFile, FileMode.Open, FileAccess.Read)
        __NewEntry = New ZipEntry(Files(i).MappedFile)

        If __FS.Length > 0 Then
          __ZipOut.Password = _Password
          __ZipOut.PutNextEntry(__NewEntry)
          __ZipOut.SetLevel(Math.Min(CInt(_Compression), 9))

          __Counter = 0
          Try

            Do While __Counter < __FS.Length

              __ReadBytes = __FS.Read(__Buffer, 0, __Buffer.Length)
              __ZipOut.Write(__Buffer, 0, __ReadBytes)
              __Counter += __ReadBytes

            Loop

          Catch Ex2 As Exception
            Throw Ex2
          End Try

          __FS.Close()

        Else
          __FS.Close()
        End If

      Next

      __ZipOut.Finish()
      __ZipOut.Close()

    Catch Ex As Exception
      ' The files are closed and the error goes to the caller: the archive is not complete.
      If __FS IsNot Nothing Then __FS.Close()
      If __FSNewFile IsNot Nothing Then __FSNewFile.Close()
      Throw
    End Try

  End Sub

  Public Function Extract(Source() As Byte, Fichier_Source As String, Fichier_Destination As String) As Boolean

    Try

      Dim __ZipIn As ZipInputStream
      Dim __NewEntry As ZipEntry
      Dim __FS As FileStream
      Dim __LenChunk As Integer
      Dim __Buffer() As Byte
      Dim __ReadBytes As Integer
      Dim __EntreeTrouvee As Boolean = False

      If Fichier_Source = "" Then
        Return False
      End If

      Dim FS As MemoryStream
      FS = New MemoryStream(Source)
      __ZipIn = New ZipInputStream(FS)
      __ZipIn.Password = _Password
      __NewEntry = __ZipIn.GetNextEntry

      While Not __NewEntry Is Nothing

        If LCase(__NewEntry.Name) = LCase(Fichier_Source) Then
          __EntreeTrouvee = True
          Exit While
        End If

        __NewEntry = __ZipIn.GetNextEntry()

      End While

      If __EntreeTrouvee Then

        If System.IO.File.Exists(Fichier_Destination) = True Then
          System.IO.File.Delete(Fichier_Destination)
        End If

        __FS = System.IO.File.Create(Fichier_Destination)

        __LenChunk = 2048
        __Buffer = New Byte(__LenChunk) {}

        While True
          __ReadBytes = __ZipIn.Read(__Buffer, 0, __Buffer.Length)
          If __ReadBytes <= 0 Then
            Exit While
          End If
          __FS.Write(__Buffer, 0, __ReadBytes)
        End While

        __FS.Close()

      Else

        Return False

      End If

      __ZipIn.Close()

    Catch ex As Exception

      Return False

    End Try

    Return True

  End Function


  ''' <summary>
  ''' Extract a file from the zip to a folder, the file will have its original name
  ''' </summary>
  ''' <param name="FileToExtract">Name of the file to extract with his path in the zip file</param>
  ''' <param name="Folder">Name of the folder where to save the file, the path here will be added ot the original path in the zip</param>
  Public Sub Extract(ByVal FileToExtract As String, ByVal Folder As String)
    If FileToExtract = "" Then Return
    If Folder = "" Then Return
    If Not Folder.EndsWith("\") Then Folder &= "\"

    Dim EntreeTrouvee As Boolean = False

    Dim __ZipIn As ZipInputStream = New ZipInputStream(File.OpenRead(_Zip_File))
    Try
      __ZipIn.Password = _Password
      Dim __NewEntry As ZipEntry
      __NewEntry = __ZipIn.GetNextEntry()

      Do While Not __NewEntry Is Nothing

        If LCase(__NewEntry.Name) = LCase(FileToExtract) Then
          EntreeTrouvee = True
          Exit Do
        End If
        __NewEntry = __ZipIn.GetNextEntry()

      Loop

      If EntreeTrouvee Then

        Dim filename() As String = FileToExtract.Split(Chr(92), "/"c)

        For j As Integer = 0 To filename.Length - 2

          If Not Directory.Exists(Folder & String.Join("\", filename, 0, j + 1)) Then
            Dim folderName As String = Folder
            For i As Integer = 0 To j
              folderName &= filename(i) & "\"
            Next
            Directory.CreateDirectory(folderName)
          End If

        Next

        If File.Exists(Folder & FileToExtract) Then
          Try
            File.Delete(Folder & FileToExtract)
          Catch ex As Exception
            Throw ex
          End Try
        End If

        Using __FS = File.Create(Folder & FileToExtract)

          Dim __LenChunk As Integer = 2048
          Dim __Buffer As Byte() = New Byte(__LenChunk) {}
          Do
            __LenChunk = __ZipIn.Read(__Buffer, 0, __Buffer.Length)
            If __LenChunk <= 0 Then Exit Do
            __FS.Write(__Buffer, 0, __LenChunk)
          Loop
        End Using

      End If

    Finally
      __ZipIn.Close()
    End Try

  End Sub

  Public Sub ExtractAll(ByVal Folder As String)
    If Folder = "" Then Return
    If Not Folder.EndsWith("\") Then Folder &= "\"

    Dim __ZipIn As ZipInputStream = New ZipInputStream(File.OpenRead(_Zip_File))
    Try
      __ZipIn.Password = _Password

      Dim __NewEntry As ZipEntry
      __NewEntry = __ZipIn.GetNextEntry()

      Dim strFileName As String

      Do While Not __NewEntry Is Nothing

        strFileName = __NewEntry.Name

        ' A folder entry ("sub/") writes no file: its folders are made for the files in it.
        If __NewEntry.IsFile AndAlso EstDansDossier(Folder, Folder & strFileName) Then

        Dim filename() As String = strFileName.Split(Chr(92), "/"c)

        Dim folderName As String = Folder

        For s As Integer = 0 To filename.Length - 2

          folderName &= filename(s)
          If Not folderName.EndsWith("\") Then folderName &= "\"

          If Not Directory.Exists(folderName) Then
            Directory.CreateDirectory(folderName)

          End If
        Next

        If File.Exists(Folder & strFileName) Then
          Try
            File.Delete(Folder & strFileName)
          Catch ex As Exception
            Throw ex
          End Try
        End If

        Using __FS = File.Create(Folder & strFileName)
          Dim __LenChunk As Integer = 2048
          Dim __Buffer As Byte() = New Byte(__LenChunk) {}
          Do
            __LenChunk = __ZipIn.Read(__Buffer, 0, __Buffer.Length)
            If __LenChunk <= 0 Then Exit Do
            __FS.Write(__Buffer, 0, __LenChunk)
          Loop
        End Using

        End If

        __NewEntry = __ZipIn.GetNextEntry()

      Loop
    Finally
      __ZipIn.Close()
    End Try

  End Sub

  Public Sub ExtractAll(ByVal Folder As String, ByVal ExcludeFiles() As String)
    If Folder = "" Then Return
    If Not Folder.EndsWith("\") Then Folder &= "\"

    Dim __ZipIn As ZipInputStream = New ZipInputStream(File.OpenRead(_Zip_File))
    Try
      __ZipIn.Password = _Password

      Dim __NewEntry As ZipEntry
      __NewEntry = __ZipIn.GetNextEntry()

      Dim strFileName As String
      Dim i As Integer
      Dim exclude As Boolean = False

      Do While Not __NewEntry Is Nothing

        strFileName = __NewEntry.Name

        exclude = False
        For i = 0 To ExcludeFiles.Length - 1

          If LCase(strFileName) = LCase(ExcludeFiles(i)) Then
            exclude = True
            Exit For
          End If

        Next

        If Not exclude AndAlso __NewEntry.IsFile AndAlso EstDansDossier(Folder, Folder & strFileName) Then
          Dim filename() As String = strFileName.Split(Chr(92), "/"c)

          Dim folderName As String = Folder

          For s As Integer = 0 To filename.Length - 2

            folderName &= filename(s)
            If Not folderName.EndsWith("\") Then folderName &= "\"

            If Not Directory.Exists(folderName) Then
              Directory.CreateDirectory(folderName)

            End If
          Next

          If File.Exists(Folder & strFileName) Then
            Try
              File.Delete(Folder & strFileName)
            Catch ex As Exception
              Throw ex
            End Try
          End If

          Using __FS = File.Create(Folder & strFileName)
            Dim __LenChunk As Integer = 2048
            Dim __Buffer As Byte() = New Byte(__LenChunk) {}
            Do
              __LenChunk = __ZipIn.Read(__Buffer, 0, __Buffer.Length)
              If __LenChunk <= 0 Then Exit Do
              __FS.Write(__Buffer, 0, __LenChunk)
            Loop
          End Using
        End If

        __NewEntry = __ZipIn.GetNextEntry()

      Loop
    Finally
      __ZipIn.Close()
    End Try

  End Sub

  Private Function EstDansDossier(ByVal Dossier As String, ByVal Chemin As String) As Boolean
    Dim Base As String = Path.GetFullPath(Dossier)
    If Not Base.EndsWith("\") AndAlso Not Base.EndsWith("/") Then Base &= "\"
    Return Path.GetFullPath(Chemin).StartsWith(Base, StringComparison.OrdinalIgnoreCase)
  End Function

  ' OPERATION FILES

  Private Files() As sFiles
  Private NbFiles As Integer

  Private TailleTampon As Int64 = 1024

End Class
