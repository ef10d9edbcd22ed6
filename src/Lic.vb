#Region " Imports "

Imports System
Imports System.Data
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
#End Region

''' <summary>
''' Keeps one license record (email, key, evaluation start date, last run date) in an encrypted file
''' beside the executable, with a copy in the registry. The record is checked once, on first access
''' through License, and the result is cached in the fields below.
''' </summary>
Public Class Lic
#Region " Private Vars "
    Private Const EMAIL_COL As String = "Email"
    Private Const KEY_COL As String = "Key"
    Private Const STARTDATE_COL As String = "StartDate"
    Private Const LASTRUNDATE_COL As String = "LastRunDate"

    ''' <summary>
    ''' True only when the stored key equals the hash that GetLicenseKeyFromEmail derives from the
    ''' stored email.
    ''' </summary>
    Private m_IsValidLicense As Boolean
    Private m_Key As String
    Private m_Email As String
    ''' <summary>
    ''' Meaningful only when the key check fails. It stays False after a read failure because
    ''' VerifyLicense exits before the date checks.
    ''' </summary>
    Private m_IsEvalValid As Boolean
    ''' <summary>
    ''' Set only when the license file exists but cannot be read, unwrapped, decrypted or parsed.
    ''' </summary>
    Private m_InvalidOperation As Boolean
    ''' <summary>
    ''' Set when the license file was missing at verification time, whether it was then rebuilt from
    ''' the registry or created fresh.
    ''' </summary>
    Private m_IsFirstStart As Boolean = False

    Private m_EvalStartDate As DateTime
    Private license_file As String


    Private Const eval_days As Integer = 30
    Private Shared s_Lic As Lic
#End Region


#Region " Properties "

    Public ReadOnly Property InvalidOperation() As Boolean
        Get
            Return m_InvalidOperation
        End Get
    End Property

    Public ReadOnly Property IsFirstStart() As Boolean
        Get
            Return m_IsFirstStart
        End Get
    End Property

    Public ReadOnly Property EvalStartDate() As DateTime
        Get
            Return m_EvalStartDate
        End Get
    End Property

    ''' <summary>
    ''' With eval_days = 30, a start date 10 days ago gives an expiry 20 days from now.
    ''' </summary>
    Public ReadOnly Property EvalExpiryDate() As DateTime
        Get
            Return m_EvalStartDate.AddDays(eval_days)
        End Get
    End Property

    Public ReadOnly Property IsValid() As Boolean
        Get
            Return m_IsValidLicense
        End Get
    End Property

    Public ReadOnly Property IsEval() As Boolean
        Get
            Return m_IsEvalValid
        End Get
    End Property

    Public ReadOnly Property Email() As String
        Get
            Return m_Email
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            Return m_Key
        End Get
    End Property

#End Region

#Region " Public License functions "

    ''' <summary>
    ''' Creates the file if it is absent, reads the record, stamps the last run date, then sets the
    ''' validity flags. The previous LastRunDate is read into a local before being overwritten, so
    ''' the date checks compare against the prior run and not this one.
    ''' </summary>
    Public Function VerifyLicense()
        Try

            If Not System.IO.File.Exists(license_file) Then
                m_IsFirstStart = True
                If Not CreateLicenseFile() Then
                    Throw New Exception("Error creating license file")
                End If
            End If

            Dim objDs As DataSet = GetLicenseDataset()

            ' An unreadable file is deleted and the registry copy removed. The next run therefore
            ' finds neither and starts a fresh default record.
            If objDs Is Nothing Then
                m_IsValidLicense = False
                Try
                    System.IO.File.Delete(license_file)
                Catch ex As Exception

                End Try

                RemoveRegistryKey()
                m_InvalidOperation = True

                Exit Function
            End If

            Dim objDr As DataRow
            objDr = objDs.Tables(0).Rows(0)

            Dim StartDate As DateTime = Convert.ToDateTime(objDr(STARTDATE_COL))
            Dim LastRunDate As DateTime = Convert.ToDateTime(objDr(LASTRUNDATE_COL))

            Dim _Email As String = CStr(objDr(EMAIL_COL))
            Dim _Key As String = CStr(objDr(KEY_COL))

            ' Saved before the key and date checks, so every verification rewrites both the file
            ' and the registry copy, even when the license is invalid.
            objDr(LASTRUNDATE_COL) = DateTime.Now
            SaveLicenseFile(objDs)

            Dim pEmail As String = GetLicenseKeyFromEmail(_Email)
            ' The derived key is an MD5 hash in Base64, which always ends in "==". Trimming '=' on
            ' both sides lets a key typed with or without that padding match.
            If pEmail.Trim(New Char() {"="c}) = _Key.Trim(New Char() {"="c}) Then
                m_IsValidLicense = True
            Else
                m_IsValidLicense = False
            End If

            If Not m_IsValidLicense Then
                Dim ts As TimeSpan

                ' Current date shouldn't be later than startdate by more than 30 days
                ts = Date.Now.Subtract(StartDate)
                ' ts.Days drops the partial day, so 30 days and 23 hours still gives 30, which is
                ' not above eval_days and stays valid. A start date 35 days ago fails here.
                If (Math.Abs(ts.Days) > eval_days) Then
                    m_IsEvalValid = False
                Else
                    ' is lastrundate later than startdate by more than eval_days
                    ts = LastRunDate.Subtract(StartDate)
                    ' Math.Abs makes each of these four checks symmetric, so a last run date
                    ' before the start date by more than 30 days also fails.
                    If (Math.Abs(ts.Days) > eval_days) Then
                        m_IsEvalValid = False
                    Else
                        '  Is lastrundate later than current date by more than 30 days
                        ts = LastRunDate.Subtract(Date.Now)
                        If (Math.Abs(ts.Days) > eval_days) Then
                            m_IsEvalValid = False
                        Else
                            ' Is Current date later than lastrundate by more than 30 days
                            ts = Date.Now.Subtract(LastRunDate)
                            If (Math.Abs(ts.Days) > eval_days) Then
                                m_IsEvalValid = False
                            Else
                                m_IsEvalValid = True
                            End If
                        End If


                    End If

                End If
            End If


            m_EvalStartDate = StartDate

            m_Email = _Email
            m_Key = _Key
        Catch ex As Exception

            ' Any exception clears both flags and removes the registry copy. CreateLicenseFile
            ' then finds no registry value and writes a default record starting now.
            m_IsValidLicense = False
            m_IsEvalValid = False
            RemoveRegistryKey()
            CreateLicenseFile()
            Exit Function
        End Try
    End Function

#End Region


#Region " Private Functions "
    ''' <summary>
    ''' When the registry holds a saved copy, the file is rebuilt from it, so StartDate survives
    ''' deletion of the file. Otherwise a default unlicensed record dated now is written.
    ''' </summary>
    Private Function CreateLicenseFile() As Boolean
        Try
            Dim ds As DataSet

            Dim strKey As String = GetRegistryKey()
            ' GetRegistryKey yields Nothing when the value is absent and "" when the subkey is
            ' missing, so both count as no saved copy.
            If strKey Is Nothing Or strKey = "" Then
                Dim newDT As DataTable
                ds = New DataSet()

                newDT = New DataTable
                newDT.Columns.Add(EMAIL_COL)
                newDT.Columns.Add(KEY_COL)
                newDT.Columns.Add(STARTDATE_COL)
                newDT.Columns.Add(LASTRUNDATE_COL)

                Dim newDR As DataRow = newDT.NewRow()

                newDR(EMAIL_COL) = "email@yourdomainname.com"
                newDR(KEY_COL) = "Not Licensed"
                newDR(STARTDATE_COL) = Date.Now
                newDR(LASTRUNDATE_COL) = Date.Now

                newDT.Rows.Add(newDR)
                ds.Tables.Add(newDT)
            Else
                strKey = ReadFromValueDataset(strKey)
                ' If the registry copy cannot be decrypted, this returns Nothing. SaveLicenseFile
                ' then fails on GetXml and returns False.
                ds = GetLicenseDataset(strKey)
            End If

            SaveLicenseFile(ds)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wraps a string in a one-row "XMLData"/"Lic"/"Val" DataSet and returns its XML. This is the
    ''' outer layer of both the file and the registry value.
    ''' </summary>
    Private Function GetValueDatasetXML(ByVal inVal As String) As String

        Dim newDS As New DataSet("XMLData")
        Dim newDT As DataTable
        Dim newDR As DataRow

        newDT = newDS.Tables.Add("Lic")

        newDT.Columns.Add("Val")

        newDR = newDT.NewRow()
        newDR("Val") = inVal
        newDT.Rows.Add(newDR)
        Return newDS.GetXml()
    End Function


    ''' <summary>
    ''' Inverse of GetValueDatasetXML. Any malformed input returns "", which later fails Base64
    ''' decoding in strongDecrypt.
    ''' </summary>
    Private Function ReadFromValueDataset(ByVal inXML As String) As String
        Try
            Dim ds As New DataSet()

            Dim mis As Stream = New MemoryStream(System.Text.Encoding.Default.GetBytes(inXML))

            ds.ReadXml(mis)
            Dim newDR As DataRow
            newDR = ds.Tables(0).Rows(0)

            Return System.Convert.ToString(newDR("Val"))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Layers are the record's XML, then TripleDES and Base64, then the "Val" wrapper, then UTF-8
    ''' bytes. The wrapped string is written to the file and then to the registry.
    ''' </summary>
    Private Function SaveLicenseFile(ByVal inDS As DataSet) As Boolean
        Try
            Dim dsdata As String = inDS.GetXml()
            dsdata = basicEncrypt(dsdata)
            dsdata = GetValueDatasetXML(dsdata)

            Dim fs As FileStream
            fs = System.IO.File.Create(license_file)
            Dim dsDataByte() As Byte
            dsDataByte = System.Text.Encoding.UTF8.GetBytes(dsdata)
            fs.Write(dsDataByte, 0, dsDataByte.Length)
            fs.Flush()
            fs.Close()
            ' The file is already written at this point. If the registry write throws, for example
            ' without rights to write under HKEY_LOCAL_MACHINE, this returns False even though the
            ' file changed.
            ChangeRegistryKey(dsdata)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reverses SaveLicenseFile: it reads the UTF-8 file, unwraps "Val", then decrypts and parses
    ''' through the overload. Any failure returns Nothing.
    ''' </summary>
    Private Function GetLicenseDataset() As DataSet
        Try
            Dim fs As FileStream
            fs = System.IO.File.OpenRead(license_file)
            Dim dsDataByte() As Byte
            ReDim dsDataByte(fs.Length)
            fs.Read(dsDataByte, 0, dsDataByte.Length)
            Dim dsdata As String = System.Text.Encoding.UTF8.GetString(dsDataByte)

            fs.Close()

            dsdata = ReadFromValueDataset(dsdata)


            Return GetLicenseDataset(dsdata)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Expects the encrypted Base64 text, without the "Val" wrapper. Callers must unwrap first.
    ''' </summary>
    Private Function GetLicenseDataset(ByVal strIn As String) As DataSet
        Try
            Dim dsdata As String = strIn
            dsdata = basicDecrypt(dsdata)

            Dim mis As Stream = New MemoryStream(System.Text.Encoding.Default.GetBytes(dsdata))

            Dim ds As New DataSet()
            ds.ReadXml(mis)
            Return ds
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function basicEncrypt(ByVal inval As String) As String
        Return strongEncrypt(inval)
    End Function

    Private Function basicDecrypt(ByVal inval As String) As String
        Return strongDecrypt(inval)
    End Function

    ''' <summary>
    ''' Base64-encodes and swaps the halves. For example, an 8-character encoding "ABCDEFGH" becomes
    ''' "EFGHABCD".
    ''' </summary>
    Private Function basicEncrypt3(ByVal inval As String) As String
        Dim b As Byte()
        Dim s As String
        Dim sFirstHalf As String
        Dim sSecondHalf As String

        b = System.Text.Encoding.UTF8.GetBytes(inval)
        s = System.Convert.ToBase64String(b)

        sFirstHalf = s.Substring(0, s.Length / 2)
        sSecondHalf = s.Substring(s.Length / 2)
        s = sSecondHalf + sFirstHalf

        Return s

    End Function

    Private Function basicDecrypt3(ByVal inval As String) As String
        Dim b As Byte()
        Dim s As String
        Dim sFirstHalf As String
        Dim sSecondHalf As String

        ReDim b(inval.Length + 2)

        b = System.Convert.FromBase64String(inval)
        inval = System.Text.Encoding.UTF8.GetString(b)

        sFirstHalf = inval.Substring(0, inval.Length / 2)
        sSecondHalf = inval.Substring(inval.Length / 2)
        Return sSecondHalf + sFirstHalf



    End Function

    Private Function GetLicenseKeyFromEmail(ByVal Email As String) As String
        Dim b As Byte()
        Dim s As String
        Dim sFirstHalf As String
        Dim sSecondHalf As String

        b = System.Text.Encoding.UTF8.GetBytes(Email)
        s = System.Convert.ToBase64String(b)

        sFirstHalf = s.Substring(0, s.Length / 2)
        sSecondHalf = s.Substring(s.Length / 2)
        s = sSecondHalf + sFirstHalf

        b = System.Text.Encoding.UTF8.GetBytes(s)
        s = System.Convert.ToBase64String(b)

        sFirstHalf = s.Substring(0, s.Length / 2)
        sSecondHalf = s.Substring(s.Length / 2)
        s = sSecondHalf + sFirstHalf

        b = System.Text.Encoding.UTF8.GetBytes(s)

        Dim mdct As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim b2 As Byte() = mdct.ComputeHash(b)

        s = System.Convert.ToBase64String(b2)

        Return s

    End Function

    ''' <summary>
    ''' The path is fixed at construction as StartupPath\ProductName.lic, so every record lives
    ''' beside the running executable.
    ''' </summary>
    Private Sub New()

        license_file = System.Windows.Forms.Application.StartupPath & "\" & System.Windows.Forms.Application.ProductName & ".lic"
    End Sub

    ''' <summary>
    ''' Lazily creates the single instance and verifies it once. Later reads return the cached
    ''' flags, even after ChangeLicense rewrites the stored record.
    ''' </summary>
    Public Shared ReadOnly Property License() As Lic
        Get
            If s_Lic Is Nothing Then
                s_Lic = New Lic
                s_Lic.VerifyLicense()
            End If
            Return s_Lic
        End Get
    End Property

    ''' <summary>
    ''' TripleDES accepts only a 16- or 24-byte key and an 8-byte IV, so CreateEncryptor and
    ''' CreateDecryptor throw if these byte lengths change. Changing either value also makes
    ''' existing files and registry copies undecryptable.
    ''' </summary>
    Dim strongkey As Byte() = System.Text.Encoding.ASCII.GetBytes("REPLACE_WITH_24_BYTE_KEY")
    Dim iv As Byte() = System.Text.Encoding.ASCII.GetBytes("IV_PLACE")

    ''' <summary>
    ''' Opening with write access under HKEY_LOCAL_MACHINE needs sufficient rights. Exceptions are
    ''' not caught here and reach SaveLicenseFile.
    ''' </summary>
    Private Sub ChangeRegistryKey(ByVal strIn As String)
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)

        Dim RegSubKey As Microsoft.Win32.RegistryKey
        RegSubKey = RegKey.CreateSubKey("MedTrans")
        RegSubKey.SetValue(KEY_COL, strIn)
    End Sub

    ''' <summary>
    ''' A missing subkey makes OpenSubKey return Nothing, and the resulting exception is caught and
    ''' returned as "".
    ''' </summary>
    Private Function GetRegistryKey() As String
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)

            RegKey = RegKey.OpenSubKey("MedTrans")

            Return CStr(RegKey.GetValue(KEY_COL))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Deletes the whole fixed subkey under Software. DeleteSubKey throws when the subkey is
    ''' absent, and that exception is swallowed here.
    ''' </summary>
    Private Function RemoveRegistryKey() As String
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)

            RegKey.DeleteSubKey("MedTrans")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Function CallMethod()

    End Function

    ''' <summary>
    ''' Keeps the existing start and last run dates and replaces only the email and key. It returns
    ''' False if the current file cannot be read.
    ''' </summary>
    Public Function ChangeLicense(ByVal Email As String, ByVal LicenseKey As String) As Boolean
        Try
            Dim objDs As DataSet = GetLicenseDataset()
            Dim objDr As DataRow
            objDr = objDs.Tables(0).Rows(0)

            objDr(EMAIL_COL) = Email
            objDr(KEY_COL) = LicenseKey

            Return SaveLicenseFile(objDs)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Uses the provider's default cipher mode and padding. ms is read back after FlushFinalBlock,
    ''' so the padded final block is included before Base64 encoding.
    ''' </summary>
    Private Function strongEncrypt(ByVal plainText As String) As String
        Dim UTF As New UTF8Encoding()
        Dim b As Byte() = UTF.GetBytes(plainText)

        Dim des As New TripleDESCryptoServiceProvider()
        Dim desencrypt As ICryptoTransform = des.CreateEncryptor(strongkey, iv)
        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, desencrypt, CryptoStreamMode.Write)
        cs.Write(b, 0, b.Length)
        cs.FlushFinalBlock()
        ms.Position = 0
        Dim encryptedBytes As Byte() = New Byte(CInt(ms.Length - 1)) {}
        ms.Read(encryptedBytes, 0, CInt(ms.Length))
        cs.Close()
        Return Convert.ToBase64String(encryptedBytes)

    End Function

    ''' <summary>
    ''' Throws on invalid Base64 or on a key, IV or padding mismatch. GetLicenseDataset turns this
    ''' into Nothing.
    ''' </summary>
    Private Function strongDecrypt(ByVal inData As String) As String
        Dim encryptedBytes As Byte() = Convert.FromBase64String(inData)

        Dim UTF As New UTF8Encoding()
        Dim des As New TripleDESCryptoServiceProvider()
        Dim desdecrypt As ICryptoTransform = des.CreateDecryptor(strongkey, iv)
        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, desdecrypt, CryptoStreamMode.Write)
        cs.Write(encryptedBytes, 0, encryptedBytes.Length)
        cs.FlushFinalBlock()
        ms.Position = 0
        Dim decryptedBytes As Byte() = New Byte(CInt(ms.Length - 1)) {}
        ms.Read(decryptedBytes, 0, CInt(ms.Length))
        cs.Close()
        Dim decryptogram As New UTF8Encoding()
        Return decryptogram.GetString(decryptedBytes)
    End Function

    ''' <summary>
    ''' Does not always reset: if the registry holds a copy, the file is rebuilt from it with its
    ''' dates kept.
    ''' </summary>
    Public Function MakeDefaultSettings() As Boolean
        Return CreateLicenseFile()
    End Function
#End Region
End Class
