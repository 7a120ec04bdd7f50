' Provides two helpers. One turns a drive's volume serial number, offset by the running
' executable's last-write year, month and day, into a hex string. The other encrypts text with
' Rijndael and returns Base64, relying on GenerateKeyFromPassword to fill the key and IV from the
' password before the encryptor is created.
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Text

Module Module3
    ''' <summary>
    ''' The serial number comes back through the ByRef VolumeSerialNumber argument, and the return
    ''' value reports success.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetVolumeInformation")>
    Private Function GetVolumeInformation(ByVal PathName As String, ByVal VolumeNameBuffer As StringBuilder, ByVal VolumeNameSize As UInteger, ByRef VolumeSerialNumber As UInteger, ByRef MaximumComponentLength As UInteger, ByRef FileSystemFlags As UInteger, ByVal FileSystemNameBuffer As StringBuilder, ByVal FileSystemNameSize As UInteger) As Boolean
    End Function

    Public Function GetVolumeSerial(ByVal strDrive As String) As String
        Dim maxCompLen As UInteger
        Dim VolLabel As New StringBuilder(256) ' Label
        Dim VolFlags As UInteger
        Dim FSName As New StringBuilder(256) ' File System Name
        Dim Success As Boolean
        Dim fi As New FileInfo(Application.ExecutablePath)
        Dim dtm As UInteger

        Dim x As UInteger = 0

        ' If the call fails, x keeps its initial 0 and the result comes from the file time alone.
        Success = GetVolumeInformation(strDrive, VolLabel, CType(VolLabel.Capacity, UInteger), x, maxCompLen, VolFlags, FSName, CType(FSName.Capacity, UInteger))
        ' Serial 4096 with year 2000, month 3 and day 15 gives 4096 + 2000 + 3 - 15 = 6084,
        ' returned as "17C4". The Long sum must fit in UInteger when it is stored in dtm.
        dtm = CType(x, Long) + fi.LastWriteTime.Year + fi.LastWriteTime.Month - fi.LastWriteTime.Day
        GetVolumeSerial = dtm.ToString("X")
    End Function

    Public Function EncryptString(sourceString As String, password As String) As String
        'RijndaelManagedクラスのインスタンスを作成
        Dim rijndael As New RijndaelManaged()

        'キーとIVを生成
        Dim key As Byte() = Nothing
        Dim iv As Byte() = Nothing
        ' Sizes are passed in bits, so the Rijndael defaults of a 256-bit key and a 128-bit block
        ' yield 32 key bytes and 16 IV bytes, identical every time for the same password.
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        '文字列をバイト型配列に変換する
        Dim strBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(sourceString)

        '対称暗号化オブジェクトの作成
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        'バイト型配列を暗号化する
        Dim encBytes As Byte() = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)

        '閉じる
        encryptor.Dispose()

        'バイト型配列を文字列に変換して返す
        Return Convert.ToBase64String(encBytes)

    End Function

    ''' <summary>
    ''' パスワードから共有キーと初期化ベクタを生成する
    ''' </summary>
    ''' <param name="password">基になるパスワード</param>
    ''' <param name="keySize">共有キーのサイズ（ビット）</param>
    ''' <param name="key">作成された共有キー</param>
    ''' <param name="blockSize">初期化ベクタのサイズ（ビット）</param>
    ''' <param name="iv">作成された初期化ベクタ</param>
    Private Sub GenerateKeyFromPassword(ByVal password As String, ByVal keySize As Integer, ByRef key As Byte(), ByVal blockSize As Integer, ByRef iv As Byte())
        'パスワードから共有キーと初期化ベクタを作成
        'saltを決める
        Dim salt As Byte() = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'Rfc2898DeriveBytesオブジェクトを作成する
        Dim deriveBytes As New System.Security.Cryptography.Rfc2898DeriveBytes(password, salt)
        ' Set before any GetBytes call so that it applies to both outputs. The IV takes the bytes
        ' that follow the key in the same derived stream.
        deriveBytes.IterationCount = 1000
        'keySizeで指定された長さの共有キーを作る
        key = deriveBytes.GetBytes(keySize \ 8)
        'blockSizeで指定された長さの初期化ベクタを作る
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub
End Module
