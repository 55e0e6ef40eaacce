Imports Microsoft.Win32
Imports SyleTro.IxvivioRegistrySetting
Imports SyleTro.IxvivioRegistrySetting.RegistrySettings
Imports Xunit

Public Class RegistrySettingsTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID in the key name gives each test instance its own key under the current user, so
    ''' stored values never carry over from one test to the next.
    ''' </summary>
    Private ReadOnly KeyName As String = "Software\RegistrySettingsTest" & Guid.NewGuid().ToString("N")
    ''' <summary>
    ''' Every test works under HKEY_CURRENT_USER; the key itself is chosen when the constructor
    ''' creates it.
    ''' </summary>
    Private ReadOnly Settings As New RegistrySettings With {.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER}

    Public Sub New()
        Settings.CreateRegistryKey(KeyName)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing False makes the delete quiet when the key is already gone.
        Registry.CurrentUser.DeleteSubKeyTree(KeyName, False)
    End Sub

    ''' <summary>
    ''' Rewrites a stored date, through the encrypting setter, to today plus the given days; for
    ''' example -31 on FirstUsedDate makes a fresh trial 31 days old.
    ''' </summary>
    Private Sub MoveDate(ByVal name As String, ByVal days As Integer)
        Settings.SetParameterValue(name, Date.Today.AddDays(days).ToString)
    End Sub

    <Fact>
    Public Sub KeysExistOnlyAfterCreationOnEveryRoot()
        ' Pairs each root enum value with its Microsoft.Win32 key, so the test can prepare and
        ' remove keys without going through RegistrySettings.
        Dim roots As New Dictionary(Of RootRegistryKey, RegistryKey) From {
            {RootRegistryKey.HKEY_CURRENT_USER, Registry.CurrentUser},
            {RootRegistryKey.HKEY_LOCAL_MACHINE, Registry.LocalMachine},
            {RootRegistryKey.HKEY_CLASSES_ROOT, Registry.ClassesRoot},
            {RootRegistryKey.HKEY_USERS, Registry.Users},
            {RootRegistryKey.HKEY_CURRENT_CONFIG, Registry.CurrentConfig}}
        For Each root In roots
            ' Creating "Software" first gives the nested test key a parent on roots that may lack
            ' one.
            root.Value.CreateSubKey("Software").Close()
            Dim other As New RegistrySettings With {.CurrentRootRegistry = root.Key}
            Dim name As String = "Software\RegistrySettingsKey" & Guid.NewGuid().ToString("N")
            ' The root's name is the assertion message, so a failure shows which root broke.
            Assert.False(other.IsKeyExist(name), root.Key.ToString)
            other.CreateRegistryKey(name)
            Assert.True(other.IsKeyExist(name), root.Key.ToString)
            Assert.Equal(name, other.CurrentRegistryKey)
            root.Value.DeleteSubKeyTree(name)
        Next
    End Sub

    <Fact>
    Public Sub EncryptedValuesAreStoredAsCiphertext()
        ' The text mixes non-ASCII characters and runs past one cipher block, so the round trip
        ' covers multi-byte encoding and more than one block.
        Dim value As String = "Grüße, ½ € — 試用版 trial text longer than one cipher block"
        Settings.SetParameterValue("Edition", value)
        Dim raw As String = Settings.GetParameterValueWithoutDecryption("Edition")
        ' The stored form must differ from the plain text, and decrypting it, the decrypting
        ' getter and a direct Encrypt/Decrypt pair must all give the original back.
        Assert.NotEqual(value, raw)
        Assert.Equal(value, Settings.Decrypt(raw))
        Assert.Equal(value, Settings.GetParameterValue("Edition"))
        Assert.Equal(value, Settings.Decrypt(Settings.Encrypt(value)))
    End Sub

    <Fact>
    Public Sub RawValuesAreStoredAsGiven()
        Settings.SetParameterValueWithoutEncryption("TotalRun", "100")
        Assert.Equal("100", Settings.GetParameterValueWithoutDecryption("TotalRun"))
        ' Reading the value straight from the registry confirms that the raw setter stores the
        ' text unchanged.
        Assert.Equal("100", Registry.CurrentUser.OpenSubKey(KeyName).GetValue("TotalRun"))
    End Sub

    <Fact>
    Public Sub DateTrialRunsOutAfterItsDays()
        ' A 30-day trial starts as TRIAL with "30" days left, returned as a string, and records
        ' today as the last used date.
        Settings.SetApplicationTrialOnDateBase("30")
        Assert.Equal(ApplicationMode.TRIAL, Settings.ApplicationCurrentStatus)
        Assert.Equal("30", Settings.GetTrialRemainingDay())
        Assert.Equal(Date.Today.ToString, Settings.ApplicationLastUsedDate())
        ' Moving first use back 31 days passes the 30 allowed, so the status becomes EXPIRED_TRIAL
        ' and the program counts as unregistered.
        MoveDate("FirstUsedDate", -31)
        Assert.Equal(ApplicationMode.EXPIRED_TRIAL, Settings.ApplicationCurrentStatus)
        Assert.Equal(ApplicationRegistered.No, Settings.IsApplicationRegister())
    End Sub

    <Fact>
    Public Sub TrialWithoutDaysNeverExpires()
        ' With no days given, the trial stays TRIAL even when first use is moved back 400 days.
        Settings.SetApplicationTrialOnDateBase()
        MoveDate("FirstUsedDate", -400)
        Assert.Equal(ApplicationMode.TRIAL, Settings.ApplicationCurrentStatus)
    End Sub

    <Fact>
    Public Sub CountBaseCountsRuns()
        Settings.SetApplicationTrialOnCountBase("3")
        ' Setting the count base already counts one run: total 1, allowance 3, remaining 3 - 1 =
        ' 2; one increment gives 2, 3, 1.
        Assert.Equal({1, 3, 2}, {Settings.GetApplicationTotalRun, Settings.GetApplicationAllowableRun, Settings.GetApplicationRemainingRun})
        Settings.IncrementTotalApplicationRun()
        Assert.Equal({2, 3, 1}, {Settings.GetApplicationTotalRun, Settings.GetApplicationAllowableRun, Settings.GetApplicationRemainingRun})
        Assert.Equal(ApplicationRegistered.No, Settings.IsApplicationRegister())

        ' After registering with the same allowance and one more increment, the counters still
        ' read 2, 3, 1, while the program now counts as registered.
        Settings.SetApplicationRegisteredOnCountBase("3")
        Settings.IncrementTotalApplicationRun()
        Assert.Equal({2, 3, 1}, {Settings.GetApplicationTotalRun, Settings.GetApplicationAllowableRun, Settings.GetApplicationRemainingRun})
        Assert.Equal(ApplicationRegistered.Yes, Settings.IsApplicationRegister())
        Assert.Equal(ApplicationMode.REGISTERED, Settings.ApplicationCurrentStatus)
    End Sub

    <Fact>
    Public Sub RegistrationByDateExpires()
        ' Date-based registration reports its remaining days as an Integer, 30 here, unlike the
        ' string from GetTrialRemainingDay.
        Settings.SetApplicationRegisteredOnDateBase("30")
        Assert.Equal(ApplicationMode.REGISTERED, Settings.ApplicationCurrentStatus)
        Assert.Equal(ApplicationRegistered.Yes, Settings.IsApplicationRegister())
        Assert.Equal(30, Settings.GetRegisterRemainingDays())
        MoveDate("FirstUsedDate", -31)
        Assert.Equal(ApplicationMode.EXPIRED_REGISTERED, Settings.ApplicationCurrentStatus)
        Assert.Equal(ApplicationRegistered.No, Settings.IsApplicationRegister())
    End Sub

    <Fact>
    Public Sub ClockSetBackOnTrialCanBeResetWithItsCode()
        ' With the second argument True and a code, a first-use date one day ahead of today reads
        ' as a clock set back. The code is refused while the date is still ahead and a wrong code
        ' is refused afterwards. Once the date is 5 days back, the right code restores TRIAL with
        ' 30 - 5 = 25 days left.
        Settings.SetApplicationTrialOnDateBase("30", True, "code-1")
        MoveDate("FirstUsedDate", 1)
        Assert.Equal(ApplicationMode.TRIAL_DATE_MODIFY_EXPIRED, Settings.ApplicationCurrentStatus)
        Assert.False(Settings.ResetRegistry("code-1"))
        MoveDate("FirstUsedDate", -5)
        Assert.False(Settings.ResetRegistry("wrong"))
        Assert.Equal(ApplicationMode.TRIAL_DATE_MODIFY_EXPIRED, Settings.ApplicationCurrentStatus)
        Assert.True(Settings.ResetRegistry("code-1"))
        Assert.Equal(ApplicationMode.TRIAL, Settings.ApplicationCurrentStatus)
        Assert.Equal("25", Settings.GetTrialRemainingDay())
    End Sub

    <Fact>
    Public Sub ClockSetBackOnRegistrationCanBeResetWithItsCode()
        Settings.SetApplicationRegisteredOnDateBase("30", True, "code-2")
        ' The stored value name is spelled "LastUseddate"; moving it 2 days ahead marks the
        ' registration as tampered and unregistered, and the reset succeeds only once the date is
        ' back at today.
        MoveDate("LastUseddate", 2)
        Assert.Equal(ApplicationMode.REGISTERED_DATE_MODIFY_EXPIRED, Settings.ApplicationCurrentStatus)
        Assert.Equal(ApplicationRegistered.No, Settings.IsApplicationRegister())
        Assert.False(Settings.ResetRegistry("code-2"))
        MoveDate("LastUseddate", 0)
        Assert.True(Settings.ResetRegistry("code-2"))
        Assert.Equal(ApplicationMode.REGISTERED, Settings.ApplicationCurrentStatus)
        Assert.Equal(ApplicationRegistered.Yes, Settings.IsApplicationRegister())
        Assert.Equal(30, Settings.GetRegisterRemainingDays())
    End Sub

    <Fact>
    Public Sub ClockSetBackWithoutResetExpiresForGood()
        ' With False as the second argument, a last-used date ahead of today gives a plain
        ' EXPIRED_TRIAL with "0" days, and the code cannot undo it even after the date is put
        ' back.
        Settings.SetApplicationTrialOnDateBase("30", False, "code-3")
        MoveDate("LastUseddate", 1)
        Assert.Equal(ApplicationMode.EXPIRED_TRIAL, Settings.ApplicationCurrentStatus)
        Assert.Equal("0", Settings.GetTrialRemainingDay())
        MoveDate("LastUseddate", 0)
        Assert.False(Settings.ResetRegistry("code-3"))
        Assert.Equal(ApplicationMode.EXPIRED_TRIAL, Settings.ApplicationCurrentStatus)
    End Sub

    <Fact>
    Public Sub StatusSetterStoresTheMode()
        Settings.SetApplicationTrialOnCountBase("3")
        ' The setter stores the given mode as it is, so it reads back even though the stored run
        ' counts describe a count-based trial.
        Settings.ApplicationCurrentStatus = ApplicationMode.EXPIRED_REGISTERED
        Assert.Equal(ApplicationMode.EXPIRED_REGISTERED, Settings.ApplicationCurrentStatus)
    End Sub

    <Fact>
    Public Sub MissingRootOrKeyShowsAMessageAndLeavesTheRegistryAlone()
        ' noRoot lacks a root and noKey lacks a key; each call shows exactly one message box
        ' titled with MessageBoxTitle.
        Dim noRoot As New RegistrySettings With {.MessageBoxTitle = "Trial", .CurrentRegistryKey = KeyName}
        Assert.Equal({"Trial: Please First set Root registry key"}, CloseMessageBoxes(Sub() noRoot.SetParameterValue("Edition", "x")))
        Dim noKey As New RegistrySettings With {.MessageBoxTitle = "Trial", .CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER}
        Assert.Equal({"Trial: Please First set registry key"}, CloseMessageBoxes(Sub() noKey.SetApplicationTrialOnDateBase("30")))
        ' The test key still has no values, so neither failed call wrote anything.
        Assert.Empty(Registry.CurrentUser.OpenSubKey(KeyName).GetValueNames())
    End Sub

    ''' <summary>Runs the action and closes each message box it shows, returning "title: text" of each
    ''' (the text from Mono's own MessageBoxForm field).</summary>
    Private Shared Function CloseMessageBoxes(ByVal action As Action) As String()
        Dim titles As New List(Of String)
        ' The Windows Forms timer ticks on this thread whenever messages are pumped, which the
        ' modal message box does while it waits.
        Using closer As New Timer With {.Interval = 300}
            AddHandler closer.Tick, Sub()
                                        ' Each tick copies OpenForms to an array first because
                                        ' closing a form changes the collection being walked.
                                        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                            Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            ' If the field is absent, text is Nothing, CStr gives
                                            ' an empty string and the entry is just "title: ".
                                            titles.Add(box.Text & ": " & CStr(text?.GetValue(box)))
                                            box.Close()
                                        Next
                                    End Sub
            ' The timer must start before the action, because the action blocks inside the modal
            ' box until a tick closes it.
            closer.Start()
            action()
        End Using
        Return titles.ToArray()
    End Function
End Class
