Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Decides whether each named feature may run by combining a fixed catalog of feature definitions
''' with per-machine unlock choices kept in a text file next to the executable. Initialize must run
''' first. It hashes the MachineGuid registry value, then loads the file only if the hash recorded
''' in it matches, filling both a startup snapshot and a stored copy. IsEnabled answers from the
''' startup snapshot. SaveLocalAccess writes new choices through a temporary file and refreshes only
''' the stored copy, so IsEnabled sees them only after the next Initialize. VerifyPassword checks a
''' category password against a salted SHA-256 digest.
''' </summary>
Public NotInheritable Class FeatureAccessManager
    Private Sub New()
    End Sub

    Public Enum FeatureState
        Disabled
        Locked
        Released
    End Enum

    Public Enum FeatureCategory
        Additional
        Restricted
    End Enum

    Public NotInheritable Class FeatureKeys
        Private Sub New()
        End Sub

        Public Const CycleTime As String = "CycleTime"
        Public Const AdditionalFeatureSample1 As String = "AdditionalFeatureSample1"
        Public Const AdditionalFeatureSample2 As String = "AdditionalFeatureSample2"
        Public Const RestrictedFeatureSample1 As String = "RestrictedFeatureSample1"
        Public Const RestrictedFeatureSample2 As String = "RestrictedFeatureSample2"
    End Class

    ''' <summary>
    ''' Resolved against Application.StartupPath; the .tmp and .bak siblings used while saving are
    ''' derived from this name.
    ''' </summary>
    Private Const ACCESS_FILE_NAME As String = "feature_access.dat"
    ''' <summary>
    ''' Written as the LockVersion line. A file declaring any other version is rejected on load, but
    ''' a file with no LockVersion line is still accepted.
    ''' </summary>
    Private Const CURRENT_LOCK_VERSION As Integer = 1
    ''' <summary>
    ''' Uppercase hex SHA-256 of the trimmed MachineGuid, or Nothing when no readable value was
    ''' found; in that case loading is skipped and saving throws.
    ''' </summary>
    Private Shared m_pcHash As String
    ''' <summary>
    ''' Set only at the end of Initialize. Until then IsEnabled reports every Locked feature as off
    ''' and SaveLocalAccess throws.
    ''' </summary>
    Private Shared m_initialized As Boolean

    Public NotInheritable Class FeatureDefinition
        Public Sub New(ByVal key As String, ByVal displayNameKey As String, ByVal descriptionKey As String, ByVal state As FeatureState, ByVal category As FeatureCategory, ByVal sortOrder As Integer)
            Me.Key = key
            Me.DisplayNameKey = displayNameKey
            Me.DescriptionKey = descriptionKey
            Me.State = state
            Me.Category = category
            Me.SortOrder = sortOrder
        End Sub

        Public ReadOnly Property Key As String
        Public ReadOnly Property DisplayNameKey As String
        Public ReadOnly Property DescriptionKey As String
        Public ReadOnly Property State As FeatureState
        Public ReadOnly Property Category As FeatureCategory
        Public ReadOnly Property SortOrder As Integer
    End Class

    ''' <summary>
    ''' Keys are matched ordinally, so lookups are case-sensitive. SortOrder is only used by
    ''' GetLockedDefinitions, where equal values across categories fall back to key order.
    ''' </summary>
    Private Shared ReadOnly s_definitions As New List(Of FeatureDefinition) From {
        New FeatureDefinition(FeatureKeys.CycleTime, "Feature_CycleTime", "Feature_CycleTime_Description", FeatureState.Locked, FeatureCategory.Additional, 10),
        New FeatureDefinition(FeatureKeys.AdditionalFeatureSample1, "Feature_AdditionalFeatureSample1", "Feature_AdditionalFeatureSample1_Description", FeatureState.Locked, FeatureCategory.Additional, 20),
        New FeatureDefinition(FeatureKeys.AdditionalFeatureSample2, "Feature_AdditionalFeatureSample2", "Feature_AdditionalFeatureSample2_Description", FeatureState.Locked, FeatureCategory.Additional, 30),
        New FeatureDefinition(FeatureKeys.RestrictedFeatureSample1, "Feature_RestrictedFeatureSample1", "Feature_RestrictedFeatureSample1_Description", FeatureState.Locked, FeatureCategory.Restricted, 10),
        New FeatureDefinition(FeatureKeys.RestrictedFeatureSample2, "Feature_RestrictedFeatureSample2", "Feature_RestrictedFeatureSample2_Description", FeatureState.Locked, FeatureCategory.Restricted, 20)
    }

    ''' <summary>
    ''' Filled only by Initialize and read by IsEnabled, so choices saved later take effect after
    ''' the next Initialize.
    ''' </summary>
    Private Shared ReadOnly s_startupAccess As New Dictionary(Of String, Boolean)(StringComparer.Ordinal)
    ''' <summary>
    ''' Mirrors the file on disk: filled at Initialize, replaced after each successful save, and
    ''' read by GetLocalAccess.
    ''' </summary>
    Private Shared ReadOnly s_storedAccess As New Dictionary(Of String, Boolean)(StringComparer.Ordinal)

    Public Shared Sub Initialize()
        ' Must come before the load because TryLoadAccessFile refuses to read without a machine
        ' hash.
        m_pcHash = CreatePcHash()

        ' Cleared before loading so that a missing, foreign or malformed file leaves every locked
        ' feature off instead of keeping values from an earlier call.
        s_startupAccess.Clear()
        s_storedAccess.Clear()

        Dim values As Dictionary(Of String, Boolean) = Nothing
        If TryLoadAccessFile(values) Then
            For Each pair In values
                s_startupAccess(pair.Key) = pair.Value
                s_storedAccess(pair.Key) = pair.Value
            Next
        End If

        m_initialized = True
    End Sub

    ''' <summary>
    ''' Unknown keys and Disabled features yield False. Released ones are on regardless of the file.
    ''' Locked ones need a True entry in the startup snapshot.
    ''' </summary>
    Public Shared Function IsEnabled(ByVal featureKey As String) As Boolean
        Dim definition = FindDefinition(featureKey)
        If definition Is Nothing Then
            Return False
        End If

        Select Case definition.State
            Case FeatureState.Released
                Return True

            Case FeatureState.Locked
                Dim enabled As Boolean
                Return m_initialized AndAlso s_startupAccess.TryGetValue(featureKey, enabled) AndAlso enabled

            Case Else
                Return False
        End Select
    End Function

    Public Shared Function GetLockedDefinitions() As List(Of FeatureDefinition)
        ' With the current catalog this yields CycleTime (10), then RestrictedFeatureSample1 (10),
        ' because 'C' sorts before 'R'. Next come AdditionalFeatureSample1 and
        ' RestrictedFeatureSample2 (20), then AdditionalFeatureSample2 (30).
        Return s_definitions _
            .Where(Function(item) item.State = FeatureState.Locked) _
            .OrderBy(Function(item) item.SortOrder) _
            .ThenBy(Function(item) item.Key, StringComparer.Ordinal) _
            .ToList()
    End Function

    ''' <summary>
    ''' Unlike IsEnabled, this ignores definition state and initialization and returns the last
    ''' loaded or saved choice, or False for a key never stored.
    ''' </summary>
    Public Shared Function GetLocalAccess(ByVal featureKey As String) As Boolean
        Dim enabled As Boolean
        Return s_storedAccess.TryGetValue(featureKey, enabled) AndAlso enabled
    End Function

    ''' <summary>
    ''' Hashes the category salt followed by the password, with Nothing treated as empty, and
    ''' compares the hex digest with a fixed expected value. An unlisted category returns False.
    ''' </summary>
    Public Shared Function VerifyPassword(ByVal category As FeatureCategory, ByVal password As String) As Boolean
        Dim salt As String
        Dim expectedHash As String

        Select Case category
            Case FeatureCategory.Additional
                salt = "BRIDAVEL2.FeatureAccess.Additional.v1"
                expectedHash = "66F27C579D0DDC43FD84CCC51E2FDF2EEAA967172C3A3E9A558DE3982EAFB422"

            Case FeatureCategory.Restricted
                salt = "BRIDAVEL2.FeatureAccess.Restricted.v1"
                expectedHash = "201B8A7472C3104C35FEB6D59603042390D764504861FB8FBEE7AA8EC5A40AA3"

            Case Else
                Return False
        End Select

        Dim actual = ComputeSha256(salt & If(password, String.Empty))
        ' ComputeSha256 emits uppercase hex, matching the stored constants, and this comparison is
        ' case-sensitive.
        Return FixedTimeEquals(actual, expectedHash)
    End Function

    Public Shared Sub SaveLocalAccess(ByVal values As IDictionary(Of String, Boolean))
        If Not m_initialized Then
            Throw New InvalidOperationException("FeatureAccessManager is not initialized.")
        End If

        If String.IsNullOrEmpty(m_pcHash) Then
            Throw New InvalidOperationException(My.Resources.ResourceManager.GetString("FeatureAccess_MachineGuidError"))
        End If

        ' Starts from a copy of the stored values. Entries on disk for keys outside the locked
        ' catalog are kept, and locked keys absent from values keep their previous choice. Keys in
        ' values that are not locked definitions are ignored.
        Dim nextAccess = New Dictionary(Of String, Boolean)(s_storedAccess, StringComparer.Ordinal)

        For Each definition In GetLockedDefinitions()
            Dim selected As Boolean
            If values.TryGetValue(definition.Key, selected) Then
                nextAccess(definition.Key) = selected
            End If
        Next

        Dim path = IO.Path.Combine(Application.StartupPath, ACCESS_FILE_NAME)
        Dim tempPath = path & ".tmp"
        Dim backupPath = path & ".bak"

        Try
            ' Writing goes to a temporary file first, so a failure while writing never leaves a
            ' half-written access file in place.
            Using stream = New StreamWriter(tempPath, False, New UTF8Encoding(False))
                stream.WriteLine("LockVersion=" & CURRENT_LOCK_VERSION.ToString(CultureInfo.InvariantCulture))
                stream.WriteLine("PcHash=" & m_pcHash)
                ' The blank separator line is skipped by TryLoadAccessFile, which treats any other
                ' line lacking a key or value as corruption.
                stream.WriteLine()

                ' Ordinal key order keeps the file layout stable between saves, e.g.
                ' CycleTime=True before RestrictedFeatureSample1=False.
                For Each pair In nextAccess.OrderBy(Function(item) item.Key, StringComparer.Ordinal)
                    stream.WriteLine(pair.Key & "=" & If(pair.Value, "True", "False"))
                Next
            End Using

            If File.Exists(path) Then
                ' File.Replace swaps the new file in and keeps the old one as .bak, which is then
                ' removed. On the first save there is nothing to replace, so a plain move is used.
                File.Replace(tempPath, path, backupPath, True)
                If File.Exists(backupPath) Then
                    File.Delete(backupPath)
                End If
            Else
                File.Move(tempPath, path)
            End If

            ' Memory is updated only after the file is in place, so an exception above leaves
            ' s_storedAccess matching the previous file. s_startupAccess is not touched.
            s_storedAccess.Clear()
            For Each pair In nextAccess
                s_storedAccess(pair.Key) = pair.Value
            Next

        Finally
            ' Removes the temporary file if writing or replacing stopped part way; after a
            ' successful replace or move it no longer exists.
            If File.Exists(tempPath) Then
                File.Delete(tempPath)
            End If
        End Try
    End Sub

    Private Shared Function FindDefinition(ByVal featureKey As String) As FeatureDefinition
        Return s_definitions.FirstOrDefault(Function(item) String.Equals(item.Key, featureKey, StringComparison.Ordinal))
    End Function

    ''' <summary>
    ''' Sets values and returns True only for a fully valid file. A malformed line, duplicate key,
    ''' other version or machine hash mismatch discards the whole file, as do IO and permission
    ''' errors; other exceptions propagate.
    ''' </summary>
    Private Shared Function TryLoadAccessFile(ByRef values As Dictionary(Of String, Boolean)) As Boolean
        If String.IsNullOrEmpty(m_pcHash) Then
            Return False
        End If

        Dim path = IO.Path.Combine(Application.StartupPath, ACCESS_FILE_NAME)
        If Not File.Exists(path) Then
            Return False
        End If

        Try
            Dim parsed = New Dictionary(Of String, Boolean)(StringComparer.Ordinal)
            Dim lockVersion As Integer? = Nothing
            Dim savedPcHash As String = Nothing

            For Each rawLine In File.ReadAllLines(path, Encoding.UTF8)
                Dim line = rawLine.Trim()
                If line.Length = 0 Then
                    Continue For
                End If

                Dim separator = line.IndexOf("="c)
                ' Rejects lines with no '=', an empty key or an empty value. For example, "=True"
                ' has separator 0 and "CycleTime=" has it at the last index, while "CycleTime =
                ' True" splits into "CycleTime" and "True" after trimming.
                If separator <= 0 OrElse separator = line.Length - 1 Then
                    Return False
                End If

                Dim key = line.Substring(0, separator).Trim()
                Dim value = line.Substring(separator + 1).Trim()

                If String.Equals(key, "LockVersion", StringComparison.Ordinal) Then
                    Dim version As Integer
                    ' A second LockVersion line or a non-integer value invalidates the file.
                    If lockVersion.HasValue OrElse Not Integer.TryParse(value, version) Then
                        Return False
                    End If

                    lockVersion = version

                ElseIf String.Equals(key, "PcHash", StringComparison.Ordinal) Then
                    If savedPcHash IsNot Nothing OrElse value.Length = 0 Then
                        Return False
                    End If

                    savedPcHash = value

                Else
                    Dim enabled As Boolean
                    ' Boolean.TryParse accepts True or False in any letter case. Duplicate keys
                    ' are rejected rather than overwritten.
                    If parsed.ContainsKey(key) OrElse Not Boolean.TryParse(value, enabled) Then
                        Return False
                    End If

                    parsed.Add(key, enabled)
                End If
            Next

            If lockVersion IsNot Nothing AndAlso lockVersion.Value <> CURRENT_LOCK_VERSION Then
                Return False
            End If

            ' A PcHash line is required and is compared case-insensitively with this machine's
            ' hash, tying the file to the machine it was saved on.
            If savedPcHash Is Nothing OrElse Not String.Equals(savedPcHash, m_pcHash, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If

            values = parsed
            Return True

        Catch ex As IOException
            Return False

        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries the 64-bit registry view first and then the 32-bit one, skipping views that deny
    ''' access, and hashes the first non-blank MachineGuid string after trimming.
    ''' </summary>
    Private Shared Function CreatePcHash() As String
        Dim machineGuid As String = Nothing

        For Each view In New RegistryView() {RegistryView.Registry64, RegistryView.Registry32}
            Try
                Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, view), cryptographyKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\Cryptography", False)
                    If cryptographyKey IsNot Nothing Then
                        machineGuid = TryCast(cryptographyKey.GetValue("MachineGuid"), String)
                        If Not String.IsNullOrWhiteSpace(machineGuid) Then
                            Exit For
                        End If
                    End If
                End Using

            Catch ex As UnauthorizedAccessException
            Catch ex As Security.SecurityException
            End Try
        Next

        If String.IsNullOrWhiteSpace(machineGuid) Then
            Return Nothing
        End If

        Return ComputeSha256(machineGuid.Trim())
    End Function

    Private Shared Function ComputeSha256(ByVal value As String) As String
        If value Is Nothing Then
            Throw New ArgumentNullException(NameOf(value))
        End If

        Using provider = New SHA256CryptoServiceProvider()
            Dim hash = provider.ComputeHash(Encoding.UTF8.GetBytes(value))
            ' BitConverter produces pairs such as "AB-CD"; dropping the dashes leaves 64 uppercase
            ' hex characters for the 32-byte digest.
            Return BitConverter.ToString(hash).Replace("-", String.Empty)
        End Using
    End Function

    ''' <summary>
    ''' Visits every character even after a mismatch, OR-ing the XOR of each pair so any difference
    ''' leaves a nonzero result. Only null or unequal length returns early.
    ''' </summary>
    Private Shared Function FixedTimeEquals(ByVal left As String, ByVal right As String) As Boolean
        If left Is Nothing OrElse right Is Nothing OrElse left.Length <> right.Length Then
            Return False
        End If

        Dim difference = 0
        For index = 0 To left.Length - 1
            difference = difference Or (AscW(left(index)) Xor AscW(right(index)))
        Next

        Return difference = 0
    End Function
End Class
