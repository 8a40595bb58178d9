Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Security.Cryptography


Namespace Chaine.Compression
Public Module ModChaine_Compression

  ''' <summary>
  ''' Compresse une chaine, aves mot de passe éventuel, et rajout de préfixe et postifxe pour identifier rapidement les chaines compressées
  ''' </summary>
  Public Function Compresser(Valeur As String, Optional Password As String = "", Optional Prefixe As String = "<compressed>", Optional Suffixe As String = "</compressed>") As String

    Dim S As String = ""
    Dim Encodeur As System.Text.Encoding = Encoding.UTF8

    If (Valeur = "") Then Return ""

    Try

      Dim GZS As GZipStream
      Dim MSIN As MemoryStream
      Dim DataByte() As Byte = Encodeur.GetBytes(Valeur)

      MSIN = New MemoryStream
      GZS = New GZipStream(MSIN, CompressionMode.Compress)
      GZS.Write(DataByte, 0, DataByte.Length)
      GZS.Close()

      Dim ZipByte() As Byte

      If (Password <> "") Then
        ZipByte = Crypter(MSIN.ToArray, Encodeur, Password)
      Else
        ZipByte = MSIN.ToArray
      End If

      S = Convert.ToBase64String(ZipByte)
      S = Prefixe & S & Suffixe

      MSIN.Close()
      GZS.Dispose()
      MSIN.Dispose()

    Catch ex As Exception

    End Try

    Return S

  End Function


  ''' <summary>
  ''' Décompresse une chaine initialement compressée via ModChaine_Compresser
  ''' </summary>
  Public Function Decompresser(Valeur As String, Optional Password As String = "", Optional Prefixe As String = "<compressed>", Optional Suffixe As String = "</compressed>") As String

    Dim S As String = ""
    Dim Encodeur As System.Text.Encoding = Encoding.UTF8

    If (Valeur = "") Then Return ""

    If (Prefixe <> "") AndAlso Valeur.StartsWith(Prefixe) Then
      Valeur = Valeur.Substring(Prefixe.Length, Valeur.Length - Prefixe.Length)
    End If

    If (Suffixe <> "") AndAlso Valeur.EndsWith(Suffixe) Then
      Valeur = Valeur.Substring(0, Valeur.Length - Suffixe.Length)
    End If

    Try

      Dim GZS As GZipStream
      Dim MSIN As MemoryStream
      Dim DecompressedBytes() As Byte
      Dim DataByte() As Byte

      If (Password <> "") Then
        DataByte = Decrypter(Convert.FromBase64String(Valeur), Encodeur, Password)
      Else
        DataByte = Convert.FromBase64String(Valeur)
      End If

      MSIN = New MemoryStream(DataByte)
      GZS = New GZipStream(MSIN, CompressionMode.Decompress)

      DecompressedBytes = New Byte() {}
      Dim NbBytes As Integer = ReadAllBytesFromStream(GZS, DecompressedBytes)
      S = Encodeur.GetString(DecompressedBytes, 0, NbBytes)

      GZS.Dispose()
      MSIN.Dispose()

    Catch ex As Exception

    End Try

    Return S

  End Function


  '' Read the given stream up to the end, returning the data as a byte
  '' array.
  Private Function ReadAllBytesFromStream(stream As GZipStream, ByRef buffer As Byte()) As Integer

    Dim CounterBytes As Integer = 0
    Dim TotalBytes As Integer = 0
    Dim Bytes As Integer = 0

    ' Use this buffer to hold the data
    If (buffer.Length < 4096) Then
      Array.Resize(buffer, 4096)
    End If

    Do

      Bytes = stream.Read(buffer, TotalBytes, 4096)

      If (Bytes = 0) Then
        Exit Do
      End If

      TotalBytes += Bytes
      CounterBytes += Bytes

      ' Resize the buffer if needed
      If (buffer.Length < (TotalBytes + 4096)) Then
        Array.Resize(buffer, 2 * buffer.Length)
      End If

    Loop

    Return CounterBytes

  End Function


  ' CRYPTAGE

  ''' <summary>
  ''' Encrypte un tableau de bytes via RijndaelManaged
  ''' </summary>
  Private Function Crypter(PlainData() As Byte, Encodeur As System.Text.Encoding, Password As String) As Byte()

    Try

      Dim ServiceEncryption As New RijndaelManaged
      ServiceEncryption.KeySize = 256
      ServiceEncryption.Key = Encryption_Key(Encodeur, Password)
      ServiceEncryption.IV = Encryption_IV(Encodeur, Password)

      Dim FluxEncryption As New MemoryStream
      Dim TransformationEncryption As New CryptoStream(FluxEncryption, ServiceEncryption.CreateEncryptor, CryptoStreamMode.Write)
      TransformationEncryption.Write(PlainData, 0, PlainData.Length)
      TransformationEncryption.FlushFinalBlock()

      ' On récupére le tableau crypté en final
      Dim EncData() As Byte = FluxEncryption.ToArray

      TransformationEncryption.Close()
      FluxEncryption.Close()

      TransformationEncryption.Dispose()
      FluxEncryption.Dispose()

      Return EncData

    Catch Ex As Exception
      Return Nothing
    End Try

  End Function


  ''' <summary>
  ''' Décrypte un tableau de bytes via RijndaelManaged
  ''' </summary>
  Private Function Decrypter(EncData() As Byte, Encodeur As System.Text.Encoding, Password As String) As Byte()

    Try

      Dim ServiceEncryption As New RijndaelManaged
      ServiceEncryption.KeySize = 256
      ServiceEncryption.Key = Encryption_Key(Encodeur, Password)
      ServiceEncryption.IV = Encryption_IV(Encodeur, Password)

      Dim FluxEncryption As New MemoryStream(EncData)
      Dim TransformationEncryption As New CryptoStream(FluxEncryption, ServiceEncryption.CreateDecryptor, CryptoStreamMode.Read)
      Dim Bytes() As Byte = New Byte(EncData.Length) {}
      Dim BytesCount As Integer = TransformationEncryption.Read(Bytes, 0, EncData.Length)

      TransformationEncryption.Close()
      FluxEncryption.Close()

      TransformationEncryption.Dispose()
      FluxEncryption.Dispose()

      Dim DecryptByte(BytesCount - 1) As Byte
      Array.Copy(Bytes, DecryptByte, BytesCount)
      Return DecryptByte

    Catch Ex As Exception
      Return Nothing
    End Try

  End Function


  ''' <summary>
  ''' Génération de la clé de cryptage en fonction d'un mot de passe via SHA256
  ''' </summary>
  Private Function Encryption_Key(Encodeur As System.Text.Encoding, Password As String) As Byte()

    ' On Hash avec SHA256 notre mot de passe
    Dim Service As New System.Security.Cryptography.SHA256Managed
    Dim HashPassword As String = Convert.ToBase64String(Service.ComputeHash(Encodeur.GetBytes(Password)))

    ' On double-hash avec SHA256 notre premier hash
    Dim Identifiant As String = Password & HashPassword
    Dim HashByte As Byte() = Service.ComputeHash(Encodeur.GetBytes(Identifiant))

    Return HashByte

  End Function


  ''' <summary>
  ''' Génération d'un vecteur d'initialisation en fonction d'un mot de passe via MD5
  ''' </summary>
  Private Function Encryption_IV(Encodeur As System.Text.Encoding, Password As String) As Byte()

    ' On Hash avec MD5 notre mot de passe
    Dim Service As New System.Security.Cryptography.MD5CryptoServiceProvider
    Dim HashPassword As String = Convert.ToBase64String(Service.ComputeHash(Encodeur.GetBytes(Password)))

    ' On double-hash avec MD5 notre premier hash
    Dim Identifiant As String = Password & HashPassword
    Dim HashByte As Byte() = Service.ComputeHash(Encodeur.GetBytes(Identifiant))

    Return HashByte

  End Function

End Module
End Namespace
