Imports System.Security.Cryptography
Public Class RegistrySettings
    Private RegistryKeyName As String = Nothing
    Private RegistryIncrementKeyName As String = Nothing
    Private PublicTrial As String = "Trial"
    Private PublicTrialExpired As String = "TrialExpired"
    Private PublicRegistered As String = "Registered"
    Private PublicRegisteredExpired As String = "RegisteredExpired"
    Private PublicTrialDateModifyExpired As String = "TrialDateModifyExpired"
    Private PublicRegisteredDateModifyExpired As String = "RegisteredDateModifyExpired"
    Private PublicNone As String = "None"
    Private isApplicationRegisteredYes = "YesTrueHaa"
    Private isApplicationRegisteredNo = "NoFalseNahi"
    Private RootRegistryObject As RootRegistryKey = RootRegistryKey.NONE
    Private MsgBoxTitle As String = Nothing
    Private MsgBoxMessage As String = Nothing
    Private ApplicationStatus As ApplicationMode = ApplicationMode.EXPIRED_TRIAL
    Private VersionType As String = "VersionType"
    Private IsApplicationRegistered As String = "IsApplicationRegistered"
    Private FirstUsedDate As String = "FirstUsedDate"
    Private lastUsedDate As String = "LastUseddate"
    Private TrialRemainingDays As String = "TrialRemainingDays"
    Private RegisterRemainingDays As String = "RegisterRemainingDays"
    Private AppllicationTotalRunCount As String = "AppllicationTotalRunCount"
    Private ApplicationAllowableRun As String = "ApplicationAllowableRun"
    Private DummyValue As String = "Infinite"
    Private TotalTrialDay As String = "TotalTrialDay"
    Private IsAllowToResetDate As String = "IsAllowToResetDate"
    Private ResetCodeForDate As String = "ResetCodeForDate"
    Public Enum ApplicationMode
        TRIAL
        EXPIRED_TRIAL
        REGISTERED
        EXPIRED_REGISTERED
        TRIAL_DATE_MODIFY_EXPIRED
        REGISTERED_DATE_MODIFY_EXPIRED
        NONE
    End Enum

    Public Enum ApplicationRegistered

        Yes
        No
    End Enum

    Public Enum RootRegistryKey
        NONE
        HKEY_CURRENT_USER
        HKEY_USERS
        HKEY_LOCAL_MACHINE
        HKEY_CLASSES_ROOT
        HKEY_CURRENT_CONFIG
    End Enum

    ''' <summary>
    ''' The Heading (simply its a title) in the MessageBox. Default Value is Nothing.
    ''' </summary>
    Public Property MessageBoxTitle() As String
        Get
            Return MsgBoxTitle
        End Get
        Set(ByVal value As String)
            MsgBoxTitle = value
        End Set
    End Property

    ''' <summary>
    ''' The Text (simply its a message) to be display in MessageBox. Default Value is Nothing.
    ''' </summary>
    Public Property MessageBoxMessage() As String
        Get
            Return MsgBoxMessage
        End Get
        Set(ByVal value As String)
            MsgBoxMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Convert application version enum to string
    ''' </summary>
    ''' <param name="a">enum value</param>
    ''' <returns> Returns application version string</returns>
    Private Function GetApplicationModeEnumValue(ByVal a As RegistrySettings.ApplicationMode) As String
        If a = ApplicationMode.EXPIRED_REGISTERED Then
            Return PublicRegisteredExpired
        ElseIf a = ApplicationMode.EXPIRED_TRIAL Then
            Return PublicTrialExpired
        ElseIf a = ApplicationMode.REGISTERED Then
            Return PublicRegistered
        ElseIf a = ApplicationMode.TRIAL Then
            Return PublicTrial
        ElseIf a = ApplicationMode.REGISTERED_DATE_MODIFY_EXPIRED Then
            Return PublicRegisteredDateModifyExpired
        ElseIf a = ApplicationMode.TRIAL_DATE_MODIFY_EXPIRED Then
            Return PublicTrialDateModifyExpired
        ElseIf a = ApplicationMode.NONE Then
            Return PublicNone
        End If
    End Function

    ''' <summary>
    ''' Convert string to application version enumeration
    ''' </summary>
    ''' <param name="a">string value</param>
    ''' <returns>Return application version enumeration value</returns>
    Private Function GetApplicationModeEnumFromValue(ByVal a As String) As RegistrySettings.ApplicationMode

        If a = PublicTrial Then
            Return ApplicationMode.TRIAL
        ElseIf a = PublicTrialExpired Then
            Return ApplicationMode.EXPIRED_TRIAL
        ElseIf a = PublicRegistered Then
            Return ApplicationMode.REGISTERED
        ElseIf a = PublicRegisteredExpired Then
            Return ApplicationMode.EXPIRED_REGISTERED
        ElseIf a = PublicRegisteredDateModifyExpired Then
            Return ApplicationMode.REGISTERED_DATE_MODIFY_EXPIRED
        ElseIf a = PublicTrialDateModifyExpired Then
            Return ApplicationMode.TRIAL_DATE_MODIFY_EXPIRED
        ElseIf a = PublicNone Then
            Return ApplicationMode.NONE
        Else
            Return ApplicationMode.TRIAL
        End If
    End Function

    ''' <summary>
    ''' Convert isApplicationRegistered enum to string
    ''' </summary>
    ''' <param name="a">enum value</param>
    ''' <returns> Returns isApplicationRegistered string</returns>
    Private Function GetApplicationRegisteredEnumValue(ByVal a As RegistrySettings.ApplicationRegistered) As String

        If a = ApplicationRegistered.Yes Then
            Return isApplicationRegisteredYes
        ElseIf a = ApplicationRegistered.No Then
            Return isApplicationRegisteredNo
        End If


    End Function

    ''' <summary>
    ''' Set or Get Root Registry key (Like HKEY_CURRENT_USER, HKEY_LOCAL_MACHINE etc.). Defult value is NONE
    ''' </summary>
    Public Property CurrentRootRegistry() As RegistrySettings.RootRegistryKey
        Get
            Return Me.RootRegistryObject
        End Get
        Set(ByVal value As RegistrySettings.RootRegistryKey)
            Me.RootRegistryObject = value
        End Set
    End Property

    ''' <summary>
    ''' The current full path key (with out root key). Default value is Nothing.
    ''' </summary>
    Public Property CurrentRegistryKey() As String
        Get
            Return RegistryKeyName
        End Get
        Set(ByVal value As String)
            RegistryKeyName = value
        End Set
    End Property

    ''' <summary>
    ''' Current application mode
    ''' </summary>
    Public Property ApplicationCurrentStatus() As RegistrySettings.ApplicationMode
        Get

            If Not (IsRootKeyAndCreatedKeyDefine()) Then
                Return ApplicationMode.TRIAL
            End If

            Dim CurrentMode As ApplicationMode
            CurrentMode = Nothing
            CurrentMode = GetApplicationModeEnumFromValue(GetParameterValue(VersionType))

            If CurrentMode = ApplicationMode.TRIAL Then
                ChangeTrialApplicationOnTodaysDateBase()
            ElseIf CurrentMode = ApplicationMode.REGISTERED Then
                ChangeRegisteredApplicationOnTodaysDateBase()
            End If
            Return GetApplicationModeEnumFromValue(GetParameterValue(VersionType))

        End Get
        Set(ByVal value As RegistrySettings.ApplicationMode)
            If Not (IsRootKeyAndCreatedKeyDefine()) Then
                Exit Property
            End If

            SetParameterValue(VersionType, GetApplicationModeEnumValue(value))
        End Set
    End Property

    ''' <summary>
    ''' Check the full path key (exist with out root key) .Return True is exist else False
    ''' </summary>
    Public Function IsKeyExist(ByVal FullPathWithNameFromRoot As String) As Boolean
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Exit Function
        End If
        Dim RegistryTypeObject As Microsoft.Win32.RegistryKey = Nothing
        If Me.CurrentRootRegistry = RootRegistryKey.HKEY_CLASSES_ROOT Then
            RegistryTypeObject = Microsoft.Win32.Registry.ClassesRoot
            RegistryTypeObject = RegistryTypeObject.OpenSubKey(FullPathWithNameFromRoot, (True))
            If RegistryTypeObject Is Nothing Then
                Return (False)
            Else
                RegistryTypeObject.Close()
                Return (True)
            End If
        ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_CONFIG Then
            RegistryTypeObject = Microsoft.Win32.Registry.CurrentConfig
            RegistryTypeObject = RegistryTypeObject.OpenSubKey(FullPathWithNameFromRoot, (True))
            If RegistryTypeObject Is Nothing Then
                Return (False)
            Else
                RegistryTypeObject.Close()
                Return (True)
            End If
        ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER Then
            RegistryTypeObject = Microsoft.Win32.Registry.CurrentUser
            RegistryTypeObject = RegistryTypeObject.OpenSubKey(FullPathWithNameFromRoot, (True))
            If RegistryTypeObject Is Nothing Then
                Return (False)
            Else
                RegistryTypeObject.Close()
                Return (True)
            End If
        ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_LOCAL_MACHINE Then
            RegistryTypeObject = Microsoft.Win32.Registry.LocalMachine
            RegistryTypeObject = RegistryTypeObject.OpenSubKey(FullPathWithNameFromRoot, (True))
            If RegistryTypeObject Is Nothing Then
                Return (False)
            Else
                RegistryTypeObject.Close()
                Return (True)
            End If
        ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_USERS Then
            RegistryTypeObject = Microsoft.Win32.Registry.Users
            RegistryTypeObject = RegistryTypeObject.OpenSubKey(FullPathWithNameFromRoot, (True))
            If RegistryTypeObject Is Nothing Then
                Return (False)
            Else
                RegistryTypeObject.Close()
                Return (True)
            End If
        End If
    End Function

    ''' <summary>
    ''' Create full path key (with out root key) if key is not exist
    ''' </summary>
    Public Sub CreateRegistryKey(ByVal FullPathWithNameFromRoot As String)
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Exit Sub
        End If

        If FullPathWithNameFromRoot.Contains("\") Then

            Dim ParentPartOfKey As String = Nothing
            Dim CreatedKey As String = Nothing
            'remove the last key which is going to create
            ParentPartOfKey = GetParentOfKey(FullPathWithNameFromRoot)
            CreatedKey = FullPathWithNameFromRoot.Substring(FullPathWithNameFromRoot.LastIndexOf("\") + 1)

            If Me.CurrentRootRegistry = RootRegistryKey.HKEY_CLASSES_ROOT Then
                CreateHKEY_CLASSES_ROOT(ParentPartOfKey, CreatedKey)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_CONFIG Then
                CreateHKEY_CURRENT_CONFIG(ParentPartOfKey, CreatedKey)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER Then
                CreateHKEY_CURRENT_USER(ParentPartOfKey, CreatedKey)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_LOCAL_MACHINE Then
                CreateHKEY_LOCAL_MACHINE(ParentPartOfKey, CreatedKey)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_USERS Then
                CreateHKEY_USERS(ParentPartOfKey, CreatedKey)
            End If
            Me.CurrentRegistryKey = FullPathWithNameFromRoot
        End If

    End Sub

    ''' <summary>
    ''' Get Parent of Key
    ''' </summary>
    ''' <param name="FullPathWithNameFromRoot">full path of key with out root</param>
    ''' <remarks>Its return parent with full path</remarks>
    Private Function GetParentOfKey(ByVal FullPathWithNameFromRoot As String) As String
        Dim s() As String = Split(FullPathWithNameFromRoot, "\")
        Dim ParentPartOfKey As String = ""
        For i As Integer = 0 To s.Length - 2
            If (i = 0) Then
                ParentPartOfKey = s(i).ToString()
            Else
                ParentPartOfKey = ParentPartOfKey & "\" & s(i).ToString()
            End If
        Next
        Return ParentPartOfKey
    End Function

    ''' <summary>
    ''' Create a subkey on HKEY_CURRENT_USER
    ''' </summary>
    ''' <param name="ParentPartOfKey">Parent entire path</param>
    ''' <param name="CreatedKey">child key</param>
    Private Sub CreateHKEY_CURRENT_USER(ByVal ParentPartOfKey As String, ByVal CreatedKey As String)
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        'Open Parent key
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ParentPartOfKey, (True)) 'ture means writing permisssion
        'Create child key
        key.CreateSubKey(CreatedKey)
        key.Close()
    End Sub

    ''' <summary>
    ''' Create a subkey on HKEY_USERS
    ''' </summary>
    ''' <param name="ParentPartOfKey">Parent entire path</param>
    ''' <param name="CreatedKey">child key</param>
    Private Sub CreateHKEY_USERS(ByVal ParentPartOfKey As String, ByVal CreatedKey As String)
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        'Open Parent key
        key = Microsoft.Win32.Registry.Users.OpenSubKey(ParentPartOfKey, (True)) 'ture means writing permisssion
        'Create child key
        key.CreateSubKey(CreatedKey)
        key.Close()
    End Sub

    ''' <summary>
    ''' Create a subkey on HKEY_LOCAL_MACHINE
    ''' </summary>
    ''' <param name="ParentPartOfKey">Parent entire path</param>
    ''' <param name="CreatedKey">child key</param>
    Private Sub CreateHKEY_LOCAL_MACHINE(ByVal ParentPartOfKey As String, ByVal CreatedKey As String)
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        'Open Parent key
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(ParentPartOfKey, (True)) 'ture means writing permisssion
        'Create child key
        key.CreateSubKey(CreatedKey)
        key.Close()
    End Sub

    ''' <summary>
    ''' Create a subkey on HKEY_CLASSES_ROOT
    ''' </summary>
    ''' <param name="ParentPartOfKey">Parent entire path</param>
    ''' <param name="CreatedKey">child key</param>
    Private Sub CreateHKEY_CLASSES_ROOT(ByVal ParentPartOfKey As String, ByVal CreatedKey As String)
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        'Open Parent key
        key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ParentPartOfKey, (True)) 'ture means writing permisssion
        'Create child key
        key.CreateSubKey(CreatedKey)
        key.Close()
    End Sub

    ''' <summary>
    ''' Create a subkey on HKEY_CURRENT_CONFIG
    ''' </summary>
    ''' <param name="ParentPartOfKey">Parent entire path</param>
    ''' <param name="CreatedKey">child key</param>
    Private Sub CreateHKEY_CURRENT_CONFIG(ByVal ParentPartOfKey As String, ByVal CreatedKey As String)
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        'Open Parent key
        key = Microsoft.Win32.Registry.CurrentConfig.OpenSubKey(ParentPartOfKey, (True)) 'ture means writing permisssion
        'Create child key
        key.CreateSubKey(CreatedKey)
        key.Close()
    End Sub

    ''' <summary>
    ''' Set or modify parameter value, encrypted with internal key
    ''' </summary>
    ''' <param name="ParameterName">Name of parameter ex: Version</param>
    ''' <param name="ParameterValue">Value of parameter, it automatically encrypted with internal key and stored in registry ex: Evaluation</param>
    Public Sub SetParameterValue(ByVal ParameterName As String, ByVal ParameterValue As String)
        Dim LastSelectedRegistryInformation As String = Nothing
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Exit Sub
        ElseIf Me.CurrentRegistryKey = Nothing Then
            MsgBox("Please First set registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Exit Sub
        Else
            LastSelectedRegistryInformation = Me.CurrentRegistryKey
            If IsKeyExist(LastSelectedRegistryInformation) = False Then
                'Create if not exist
                CreateRegistryKey(LastSelectedRegistryInformation)
            End If

            If Me.CurrentRootRegistry = RootRegistryKey.HKEY_CLASSES_ROOT Then
                CreateParameterHKEY_CLASS_ROOT(LastSelectedRegistryInformation, ParameterName, ParameterValue, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_CONFIG Then
                CreateParameterHKEY_CURRENT_CONFIG(LastSelectedRegistryInformation, ParameterName, ParameterValue, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER Then
                CreateParameterHKEY_CURRENT_USER(LastSelectedRegistryInformation, ParameterName, ParameterValue, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_LOCAL_MACHINE Then
                CreateParameterHKEY_LOCAL_MACHINE(LastSelectedRegistryInformation, ParameterName, ParameterValue, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_USERS Then
                CreateParameterHKEY_USERS(LastSelectedRegistryInformation, ParameterName, ParameterValue, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set or modify parameter value, stored as raw format
    ''' </summary>
    ''' <param name="ParameterName">Name of parameter ex: TotalRun</param>
    ''' <param name="ParameterValue">Value of parameter, it automatically stored as raw format without encryption ex:100</param>
    Public Sub SetParameterValueWithoutEncryption(ByVal ParameterName As String, ByVal ParameterValue As String)
        Dim LastSelectedRegistryInformation As String = Nothing
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Exit Sub
        ElseIf Me.CurrentRegistryKey = Nothing Then
            MsgBox("Please First set registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Exit Sub
        Else
            LastSelectedRegistryInformation = Me.CurrentRegistryKey
            If IsKeyExist(LastSelectedRegistryInformation) = False Then
                'Create if not exist
                CreateRegistryKey(LastSelectedRegistryInformation)
            End If

            If Me.CurrentRootRegistry = RootRegistryKey.HKEY_CLASSES_ROOT Then
                CreateParameterHKEY_CLASS_ROOT(LastSelectedRegistryInformation, ParameterName, ParameterValue, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_CONFIG Then
                CreateParameterHKEY_CURRENT_CONFIG(LastSelectedRegistryInformation, ParameterName, ParameterValue, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER Then
                CreateParameterHKEY_CURRENT_USER(LastSelectedRegistryInformation, ParameterName, ParameterValue, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_LOCAL_MACHINE Then
                CreateParameterHKEY_LOCAL_MACHINE(LastSelectedRegistryInformation, ParameterName, ParameterValue, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_USERS Then
                CreateParameterHKEY_USERS(LastSelectedRegistryInformation, ParameterName, ParameterValue, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set value of paramer on HKEY_CLASSES_ROOT 
    ''' </summary>
    ''' <param name="key">Full path of key with out root</param>
    ''' <param name="ParameterName">Name of your parameter</param>
    ''' <param name="ParameterValue">Value of your parameter</param>
    Private Sub CreateParameterHKEY_CLASS_ROOT(ByVal key As String, ByVal ParameterName As String, ByVal ParameterValue As String, ByVal IsEncrypt As Boolean)
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsEncrypt Then
            RegistryKeyObject.SetValue(ParameterName, Encrypt(ParameterValue))
        Else
            RegistryKeyObject.SetValue(ParameterName, ParameterValue)
        End If
        RegistryKeyObject.Close()
    End Sub

    ''' <summary>
    ''' Set value of paramer on HKEY_CURRENT_CONFIG 
    ''' </summary>
    ''' <param name="key">Full path of key with out root</param>
    ''' <param name="ParameterName">Name of your parameter</param>
    ''' <param name="ParameterValue">Value of your parameter</param>
    Private Sub CreateParameterHKEY_CURRENT_CONFIG(ByVal key As String, ByVal ParameterName As String, ByVal ParameterValue As String, ByVal IsEncrypt As Boolean)
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.CurrentConfig.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsEncrypt Then
            RegistryKeyObject.SetValue(ParameterName, Encrypt(ParameterValue))
        Else
            RegistryKeyObject.SetValue(ParameterName, ParameterValue)
        End If
        RegistryKeyObject.Close()
    End Sub

    ''' <summary>
    ''' Set value of paramer on HKEY_CURRENT_USER 
    ''' </summary>
    ''' <param name="key">Full path of key with out root</param>
    ''' <param name="ParameterName">Name of your parameter</param>
    ''' <param name="ParameterValue">Value of your parameter</param>
    Private Sub CreateParameterHKEY_CURRENT_USER(ByVal key As String, ByVal ParameterName As String, ByVal ParameterValue As String, ByVal IsEncrypt As Boolean)
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsEncrypt Then
            RegistryKeyObject.SetValue(ParameterName, Encrypt(ParameterValue))
        Else
            RegistryKeyObject.SetValue(ParameterName, ParameterValue)
        End If
        RegistryKeyObject.Close()
    End Sub

    ''' <summary>
    ''' Set value of paramer on HKEY_LOCAL_MACHINE 
    ''' </summary>
    ''' <param name="key">Full path of key with out root</param>
    ''' <param name="ParameterName">Name of your parameter</param>
    ''' <param name="ParameterValue">Value of your parameter</param>
    Private Sub CreateParameterHKEY_LOCAL_MACHINE(ByVal key As String, ByVal ParameterName As String, ByVal ParameterValue As String, ByVal IsEncrypt As Boolean)
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsEncrypt Then
            RegistryKeyObject.SetValue(ParameterName, Encrypt(ParameterValue))
        Else
            RegistryKeyObject.SetValue(ParameterName, ParameterValue)
        End If
        RegistryKeyObject.Close()
    End Sub

    ''' <summary>
    ''' Set value of paramer on HKEY_USERS
    ''' </summary>
    ''' <param name="key">Full path of key with out root</param>
    ''' <param name="ParameterName">Name of your parameter</param>
    ''' <param name="ParameterValue">Value of your parameter</param>
    Private Sub CreateParameterHKEY_USERS(ByVal key As String, ByVal ParameterName As String, ByVal ParameterValue As String, ByVal IsEncrypt As Boolean)
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.Users.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsEncrypt Then
            RegistryKeyObject.SetValue(ParameterName, Encrypt(ParameterValue))
        Else
            RegistryKeyObject.SetValue(ParameterName, ParameterValue)
        End If
        RegistryKeyObject.Close()
    End Sub

    ''' <summary>
    ''' Get parameter value, you need to pass name of parameter as argument,Raw textvalue is returned after internal decryption
    ''' </summary>
    ''' <param name="ParameterName">Enter parameter name here which value u want, ex; TotalRun</param>
    ''' <returns>Raw textvalue is returned after internal decryption  ex:100 </returns>
    ''' <remarks>Only those parameter value will returned which encrypted with in internal key</remarks>
    Public Function GetParameterValue(ByVal ParameterName As String) As String
        Dim LastSelectedRegistryInformation As String = Nothing
        Dim ParameterValue As String = Nothing
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Return (ParameterValue)
        ElseIf Me.CurrentRegistryKey = Nothing Then
            MsgBox("Please First set registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Return (ParameterValue)
        Else
            LastSelectedRegistryInformation = Me.CurrentRegistryKey
            If IsKeyExist(LastSelectedRegistryInformation) = False Then
                'Create if not exist
                CreateRegistryKey(LastSelectedRegistryInformation)
            End If

            If Me.CurrentRootRegistry = RootRegistryKey.HKEY_CLASSES_ROOT Then
                ParameterValue = GetParameterHKEY_CLASS_ROOT(LastSelectedRegistryInformation, ParameterName, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_CONFIG Then
                ParameterValue = GetParameterHKEY_CURRENT_CONFIG(LastSelectedRegistryInformation, ParameterName, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER Then
                ParameterValue = GetParameterHKEY_CURRENT_USER(LastSelectedRegistryInformation, ParameterName, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_LOCAL_MACHINE Then
                ParameterValue = GetParameterHKEY_LOCAL_MACHINE(LastSelectedRegistryInformation, ParameterName, True)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_USERS Then
                ParameterValue = GetParameterHKEY_USERS(LastSelectedRegistryInformation, ParameterName, True)
            End If

        End If


        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Get parameter value, you need to pass name of parameter as argument,Raw textvalue is returned without internal decryption
    ''' </summary>
    ''' <param name="ParameterName">Enter parameter name here which value u want, ex; TotalRun</param>
    ''' <returns>Raw textvalue is returned without internal decryption  ex:100 </returns>
    ''' <remarks>Only those parameter value will returned which stored as raw format (no internal decryption)</remarks>
    Public Function GetParameterValueWithoutDecryption(ByVal ParameterName As String) As String
        Dim LastSelectedRegistryInformation As String = Nothing
        Dim ParameterValue As String = Nothing
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Return (ParameterValue)
        ElseIf Me.CurrentRegistryKey = Nothing Then
            MsgBox("Please First set registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Return (ParameterValue)
        Else
            LastSelectedRegistryInformation = Me.CurrentRegistryKey
            If IsKeyExist(LastSelectedRegistryInformation) = False Then
                'Create if not exist
                CreateRegistryKey(LastSelectedRegistryInformation)
            End If

            If Me.CurrentRootRegistry = RootRegistryKey.HKEY_CLASSES_ROOT Then
                ParameterValue = GetParameterHKEY_CLASS_ROOT(LastSelectedRegistryInformation, ParameterName, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_CONFIG Then
                ParameterValue = GetParameterHKEY_CURRENT_CONFIG(LastSelectedRegistryInformation, ParameterName, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_CURRENT_USER Then
                ParameterValue = GetParameterHKEY_CURRENT_USER(LastSelectedRegistryInformation, ParameterName, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_LOCAL_MACHINE Then
                ParameterValue = GetParameterHKEY_LOCAL_MACHINE(LastSelectedRegistryInformation, ParameterName, False)
            ElseIf Me.CurrentRootRegistry = RootRegistryKey.HKEY_USERS Then
                ParameterValue = GetParameterHKEY_USERS(LastSelectedRegistryInformation, ParameterName, False)
            End If

        End If
        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Get parameter value from HKEY_CLASSES_ROOT
    ''' </summary>
    ''' <param name="key">full path of key with out root</param>
    ''' <param name="ParameterName">parameter name ex: Version</param>
    ''' <returns>parameter value ex: evaluation</returns>
    Private Function GetParameterHKEY_CLASS_ROOT(ByVal key As String, ByVal ParameterName As String, ByVal IsDecrypt As Boolean) As String
        Dim ParameterValue As String = Nothing
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsDecrypt Then
            ParameterValue = Decrypt(RegistryKeyObject.GetValue(ParameterName))
        Else
            ParameterValue = RegistryKeyObject.GetValue(ParameterName)
        End If


        RegistryKeyObject.Close()


        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Get parameter value from HKEY_CURRENT_CONFIG
    ''' </summary>
    ''' <param name="key">full path of key with out root</param>
    ''' <param name="ParameterName">parameter name ex: Version</param>
    ''' <returns>parameter value ex: evaluation</returns>
    Private Function GetParameterHKEY_CURRENT_CONFIG(ByVal key As String, ByVal ParameterName As String, ByVal IsDecrypt As Boolean) As String
        Dim ParameterValue As String = Nothing
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.CurrentConfig.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsDecrypt Then
            ParameterValue = Decrypt(RegistryKeyObject.GetValue(ParameterName))
        Else
            ParameterValue = RegistryKeyObject.GetValue(ParameterName)
        End If
        RegistryKeyObject.Close()

        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Get parameter value from HKEY_CURRENT_USER
    ''' </summary>
    ''' <param name="key">full path of key with out root</param>
    ''' <param name="ParameterName">parameter name ex: Version</param>
    ''' <returns>parameter value ex: evaluation</returns>
    Private Function GetParameterHKEY_CURRENT_USER(ByVal key As String, ByVal ParameterName As String, ByVal IsDecrypt As Boolean) As String
        Dim ParameterValue As String = Nothing
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsDecrypt Then
            ParameterValue = Decrypt(RegistryKeyObject.GetValue(ParameterName))
        Else
            ParameterValue = RegistryKeyObject.GetValue(ParameterName)
        End If


        RegistryKeyObject.Close()


        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Get parameter value from HKEY_LOCAL_MACHINE
    ''' </summary>
    ''' <param name="key">full path of key with out root</param>
    ''' <param name="ParameterName">parameter name ex: Version</param>
    ''' <returns>parameter value ex: evaluation</returns>
    Private Function GetParameterHKEY_LOCAL_MACHINE(ByVal key As String, ByVal ParameterName As String, ByVal IsDecrypt As Boolean) As String
        Dim ParameterValue As String = Nothing
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsDecrypt Then
            ParameterValue = Decrypt(RegistryKeyObject.GetValue(ParameterName))
        Else
            ParameterValue = RegistryKeyObject.GetValue(ParameterName)
        End If
        RegistryKeyObject.Close()

        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Get parameter value from HKEY_USERS
    ''' </summary>
    ''' <param name="key">full path of key with out root</param>
    ''' <param name="ParameterName">parameter name ex: Version</param>
    ''' <returns>parameter value ex: evaluation</returns>
    Private Function GetParameterHKEY_USERS(ByVal key As String, ByVal ParameterName As String, ByVal IsDecrypt As Boolean) As String
        Dim ParameterValue As String = Nothing
        Dim RegistryKeyObject As Microsoft.Win32.RegistryKey = Nothing
        RegistryKeyObject = Microsoft.Win32.Registry.Users.OpenSubKey(key, (True)) 'True parameter ask for write permission
        If IsDecrypt Then
            ParameterValue = Decrypt(RegistryKeyObject.GetValue(ParameterName))
        Else
            ParameterValue = RegistryKeyObject.GetValue(ParameterName)
        End If
        RegistryKeyObject.Close()


        Return (ParameterValue)
    End Function

    ''' <summary>
    ''' Encrypt a string only with key and salt value which are defined in this function itself. If u change the secretkey or saltvalue then on each installation  u need to change secretkey and 
    ''' saltValue private variable with the desired value in function
    ''' </summary>
    ''' <param name="EncryptText">Enter string to encrypt with internal key</param>
    ''' <returns>returns encrypted string</returns>
    Public Function Encrypt(ByVal EncryptText As String) As String
        Dim SecretKey As String = "Pas5pr@se"
        Dim SaltValue As String = "s@1tValue"
        Dim HashingOption As String = "MD5"
        Dim KeySize As Integer = 256
        Dim PassWordIteration As Integer = 2
        'initi_vector is 16 bytes long
        Dim CipherInformation As String = "@1B2c3D4e5F6g7H8"


        Dim initVectorBytes() As Byte
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(CipherInformation)


        Dim saltValueBytes() As Byte
        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(SaltValue)


        Dim plainTextBytes() As Byte
        plainTextBytes = System.Text.Encoding.UTF8.GetBytes(EncryptText)


        Dim objPasswordDeriveBytes As New Security.Cryptography.PasswordDeriveBytes(SecretKey, saltValueBytes, HashingOption _
                                                                                     , PassWordIteration)

        Dim keyBytes() As Byte

        Dim objSymmetricKeyBytes As Byte() = objPasswordDeriveBytes.GetBytes(KeySize / 8)

        Dim objSymmetric As New RijndaelManaged
        objSymmetric.Mode = CipherMode.CBC

        Dim encryptor As ICryptoTransform = objSymmetric.CreateEncryptor(objSymmetricKeyBytes, initVectorBytes)

        Dim memoryStream As New IO.MemoryStream
        Dim streamWriter As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)

        streamWriter.Write(plainTextBytes, 0, plainTextBytes.Length)

        streamWriter.FlushFinalBlock()

        keyBytes = memoryStream.ToArray()

        memoryStream.Close()
        streamWriter.Close()

        Dim CipherTextValue As String = Convert.ToBase64String(keyBytes)

        Dim EncryptedData As String = CipherTextValue

        Return (EncryptedData)
    End Function

    ''' <summary>
    ''' Decrypte a string only with key and salt value which are defined in this function itself. If u change the secretkey value then on each installation on other systems you need to 
    ''' change your secretkey value in secretkey private variable
    ''' </summary>
    ''' <returns>returns decrypted string</returns>
    Public Function Decrypt(ByVal DecryptText As String) As String

        '##Check for same seckey value as used in Encryption function
        Dim SecretKey As String = "Pas5pr@se"
        Dim SaltValue As String = "s@1tValue"
        Dim HashingOption As String = "MD5"
        Dim KeySize As Integer = 256

        'No need to change anything in following code
        Dim PassWordIteration As Integer = 2
        Dim CipherInformation As String = "@1B2c3D4e5F6g7H8"  'initi_vector is 16 bytes long

        Dim initVectorBytes() As Byte
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(CipherInformation)


        Dim saltValueBytes() As Byte
        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(SaltValue)

        Dim CipherTextBytes() As Byte = Convert.FromBase64String(DecryptText)


        Dim objPasswordDeriveBytes As New Security.Cryptography.PasswordDeriveBytes(SecretKey, saltValueBytes, HashingOption _
                                                                                     , PassWordIteration)

        Dim keyBytes() As Byte = objPasswordDeriveBytes.GetBytes(KeySize / 8)

        Dim objSymmetric As New RijndaelManaged

        objSymmetric.Mode = CipherMode.CBC

        Dim decryptor As ICryptoTransform = objSymmetric.CreateDecryptor(keyBytes, initVectorBytes)

        Dim memStream As New IO.MemoryStream(CipherTextBytes)
        Dim _cryptoStream As New CryptoStream(memStream, decryptor, CryptoStreamMode.Read)

        Dim plainTextBytes() As Byte

        Dim RealOutByte As Integer
        ReDim plainTextBytes(CipherTextBytes.Length)

        RealOutByte = _cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
        memStream.Close()
        _cryptoStream.Close()


        Dim DeCipherTextValue As String = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, RealOutByte)

        Dim DecryptedData As String = DeCipherTextValue
        Return (DecryptedData)
    End Function

    ''' <summary>
    ''' Check full path key, parameter, and root key is exist or not
    ''' </summary>
    ''' <returns>return true if root key , full path key, and parameter is exist, otherwise false</returns>
    Private Function IsRootKeyAndCreatedKeyDefine() As Boolean
        If Me.CurrentRootRegistry = RootRegistryKey.NONE Then
            MsgBox("Please First set Root registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Return (False)
        ElseIf Me.CurrentRegistryKey = Nothing Then
            MsgBox("Please First set registry key", MsgBoxStyle.Information, MessageBoxTitle)
            Return (False)
        Else
            Return (True)
        End If
    End Function

    ''' <summary>
    ''' Set trial version working base on date
    ''' </summary>
    Public Sub SetApplicationTrialOnDateBase()
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        SetApplicationForRun(RegistrySettings.ApplicationMode.TRIAL, RegistrySettings.ApplicationRegistered.No, isApplicationRegisteredNo.ToString, Nothing)
    End Sub

    ''' <summary>
    ''' Set trial version working base on date
    ''' </summary>
    ''' <param name="NumberOfTrialDay">Number of Trial Day</param>
    Public Sub SetApplicationTrialOnDateBase(ByVal NumberOfTrialDay As String)
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        SetApplicationForRun(RegistrySettings.ApplicationMode.TRIAL, RegistrySettings.ApplicationRegistered.No, isApplicationRegisteredNo.ToString, Nothing, NumberOfTrialDay)
    End Sub

    ''' <summary>
    ''' Return last used date
    ''' </summary>
    ''' <returns>Return last used date on which application has used last time</returns>
    Public Function ApplicationLastUsedDate() As String
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Function
        End If
        Return GetParameterValue(lastUsedDate)
    End Function

    ''' <summary>
    ''' Set trial version working base on date
    ''' </summary>
    ''' <param name="NumberOfTrialDay">Number of Trial Day</param>
    ''' <param name="IsResetAllowAfterChangeInDate">If True,allow reset if today’s date on system is less than registry date stored on 1st run, system’s date changes forwards or changes in between.</param>
    ''' <param name="ResetKeyValue">Reset key value</param>
    Public Sub SetApplicationTrialOnDateBase(ByVal NumberOfTrialDay As String, ByVal IsResetAllowAfterChangeInDate As Boolean, ByVal ResetKeyValue As String)
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If

        If IsResetAllowAfterChangeInDate Then
            SetApplicationForRun(RegistrySettings.ApplicationMode.TRIAL, RegistrySettings.ApplicationRegistered.No, isApplicationRegisteredYes, ResetKeyValue, NumberOfTrialDay)
        Else
            SetApplicationForRun(RegistrySettings.ApplicationMode.TRIAL, RegistrySettings.ApplicationRegistered.No, isApplicationRegisteredNo, ResetKeyValue, NumberOfTrialDay)
        End If
    End Sub

    ''' <summary>
    ''' Set trial version working base on count
    ''' </summary>
    ''' <param name="NumberOfRun">Maximum number of run is allowed in trial version</param>
    Public Sub SetApplicationTrialOnCountBase(ByVal NumberOfRun As String)
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        SetApplicationForRun(RegistrySettings.ApplicationMode.TRIAL, RegistrySettings.ApplicationRegistered.No, isApplicationRegisteredNo.ToString, Nothing, , NumberOfRun)
    End Sub

    ''' <summary>
    ''' Set registered version working base on date
    ''' </summary>
    Public Sub SetApplicationRegisteredOnDateBase()
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        SetApplicationForRun(RegistrySettings.ApplicationMode.REGISTERED, RegistrySettings.ApplicationRegistered.Yes, isApplicationRegisteredNo.ToString, Nothing)
    End Sub

    ''' <summary>
    ''' Set registered version working base on date
    ''' </summary>
    ''' <param name="NumberOfTrialDay">Number of Trial Day</param>
    Public Sub SetApplicationRegisteredOnDateBase(ByVal NumberOfTrialDay As String)
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        SetApplicationForRun(RegistrySettings.ApplicationMode.REGISTERED, RegistrySettings.ApplicationRegistered.Yes, isApplicationRegisteredNo.ToString, Nothing, NumberOfTrialDay)
    End Sub


    ''' <summary>
    ''' Set registered version working base on date
    ''' </summary>
    ''' <param name="NumberOfTrialDay">Number of Trial Day</param>
    ''' <param name="IsResetAllowAfterChangeInDate">If True,allow reset if today’s date on system is less than registry date stored on 1st run, system’s date changes forwards or changes in between.</param>
    ''' <param name="ResetKeyValue">Reset key value</param>
    Public Sub SetApplicationRegisteredOnDateBase(ByVal NumberOfTrialDay As String, ByVal IsResetAllowAfterChangeInDate As Boolean, ByVal ResetKeyValue As String)
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If

        If IsResetAllowAfterChangeInDate Then
            SetApplicationForRun(RegistrySettings.ApplicationMode.REGISTERED, RegistrySettings.ApplicationRegistered.Yes, isApplicationRegisteredYes.ToString, ResetKeyValue, NumberOfTrialDay)
        Else
            SetApplicationForRun(RegistrySettings.ApplicationMode.REGISTERED, RegistrySettings.ApplicationRegistered.Yes, isApplicationRegisteredNo.ToString, ResetKeyValue, NumberOfTrialDay)
        End If
    End Sub

    ''' <summary>
    ''' Set registered version working base on count
    ''' </summary>
    ''' <param name="NumberOfRun">Maximum number of run is allowed in registered version</param>
    Public Sub SetApplicationRegisteredOnCountBase(ByVal NumberOfRun As String)
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        SetApplicationForRun(RegistrySettings.ApplicationMode.REGISTERED, RegistrySettings.ApplicationRegistered.Yes, isApplicationRegisteredNo.ToString, Nothing, , NumberOfRun)
    End Sub

    ''' <summary>
    ''' Increment by one the total run count
    ''' </summary>
    Public Sub IncrementTotalApplicationRun()
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        Dim CurrentRunCount As String = GetParameterValue(AppllicationTotalRunCount)
        If CurrentRunCount = DummyValue Then
            Exit Sub
        Else
            CurrentRunCount = CStr(CLng(CurrentRunCount) + 1)
        End If
        SetParameterValue(AppllicationTotalRunCount, CurrentRunCount)
    End Sub

    ''' <summary>
    ''' Store the mode, registration flag, dates, trial days and run counts for the application.
    ''' </summary>
    ''' <param name="isRegistered">Registered flag to store</param>
    ''' <param name="NumberOfRun">Maximum number of run is allowed in trial/registered version</param>
    Private Sub SetApplicationForRun(ByVal Mode As RegistrySettings.ApplicationMode, ByVal isRegistered As RegistrySettings.ApplicationRegistered, ByVal IsresetDateProperty As String, ByVal ResetKeyValue As String, Optional ByVal TrialDay As String = Nothing, Optional ByVal NumberOfRun As String = Nothing)
        Dim ApplicationVal As String = GetApplicationModeEnumValue(Mode)
        Dim RegisteredValue As Object = GetApplicationRegisteredEnumValue(isRegistered)

        SetParameterValue(FirstUsedDate, Date.Today.ToString)
        SetParameterValue(lastUsedDate, Date.Today.ToString)

        SetParameterValue(IsApplicationRegistered, RegisteredValue)
        SetParameterValue(VersionType, ApplicationVal)
        SetParameterValue(IsAllowToResetDate, IsresetDateProperty)
        If ResetKeyValue = Nothing Then
            SetParameterValue(ResetCodeForDate, DummyValue)
        Else
            SetParameterValue(ResetCodeForDate, ResetKeyValue)
        End If
        
        If TrialDay = Nothing Then
            SetParameterValue(TrialRemainingDays, DummyValue)
            SetParameterValue(RegisterRemainingDays, DummyValue)
            SetParameterValue(TotalTrialDay, DummyValue)
        Else
            SetParameterValue(TrialRemainingDays, TrialDay)
            SetParameterValue(RegisterRemainingDays, TrialDay)
            SetParameterValue(TotalTrialDay, TrialDay)
        End If

        If NumberOfRun = Nothing Then
            SetParameterValue(AppllicationTotalRunCount, DummyValue)
            SetParameterValue(ApplicationAllowableRun, DummyValue)
        Else
            SetParameterValue(AppllicationTotalRunCount, "1")
            SetParameterValue(ApplicationAllowableRun, NumberOfRun)
        End If
    End Sub

    ''' <summary>
    ''' Get remaining trial day
    ''' </summary>
    Public Function GetTrialRemainingDay() As String
        ChangeTrialApplicationOnTodaysDateBase()
        Return GetParameterValue(TrialRemainingDays)
    End Function

    ''' <summary>
    ''' Get remaining register day
    ''' </summary>
    Public Function GetRegisterRemainingDays() As Integer
        ChangeRegisteredApplicationOnTodaysDateBase()
        Return CInt(GetParameterValue(RegisterRemainingDays))
    End Function

    ''' <summary>
    ''' return Yes if application is registered
    ''' </summary>
    Public Function IsApplicationRegister() As RegistrySettings.ApplicationRegistered
        If GetParameterValue(IsApplicationRegistered) = isApplicationRegisteredYes Then
            Return ApplicationRegistered.Yes
        Else
            Return ApplicationRegistered.No
        End If
    End Function

    ''' <summary>
    ''' Get total application run
    ''' </summary>
    Public ReadOnly Property GetApplicationTotalRun() As Integer
        Get
            Dim TotalCount As String = GetParameterValue(AppllicationTotalRunCount)
            If TotalCount = DummyValue Then
                Return (0)
            End If
            Return (CInt(TotalCount))
        End Get

    End Property

    ''' <summary>
    ''' Get maximum application run in trial or registered version
    ''' </summary>
    Public ReadOnly Property GetApplicationAllowableRun() As Integer
        Get
            Dim AllowableCount As String = GetParameterValue(ApplicationAllowableRun)
            If AllowableCount = DummyValue Then
                Return (0)
            End If
            Return (CInt(AllowableCount))

        End Get
    End Property

    ''' <summary>
    ''' Get remaining application run in trial or registered version
    ''' </summary>
    Public ReadOnly Property GetApplicationRemainingRun() As Integer
        Get
            If GetParameterValue(ApplicationAllowableRun) = DummyValue Then
                Return (0)
            End If
            Dim RemainingCount As String = CInt(GetParameterValue(ApplicationAllowableRun)) - CInt(GetParameterValue(AppllicationTotalRunCount))
            Return (CInt(RemainingCount))

        End Get
    End Property

    ''' <summary>
    ''' Change trial version to trial expired version if todays date is greater than the % total trial day with  first run date. 
    ''' </summary>
    Private Sub ChangeTrialApplicationOnTodaysDateBase()
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If

        If GetParameterValue(TrialRemainingDays) = DummyValue Then
            Exit Sub
        End If
        Dim CurrentApplicationMode As String = GetParameterValue(VersionType)
        Dim IsAllowToResetKey As Object = GetParameterValue(IsAllowToResetDate)

        If CurrentApplicationMode = PublicTrial Then
            ' Todaysdate should be greater than or equal first run date
            Dim FirstRunDate As Date = GetParameterValue(FirstUsedDate)
            If Date.Compare(FirstRunDate, Date.Today) > 0 Then
                If IsAllowToResetKey = isApplicationRegisteredYes Then
                    SetParameterValue(VersionType, PublicTrialDateModifyExpired)
                    Exit Sub
                Else
                    'reset remaining day to 0
                    SetParameterValue(TrialRemainingDays, "0")
                    SetParameterValue(VersionType, PublicTrialExpired)
                    Exit Sub
                End If
            End If

            ' Todaysdate should be greater than or equal Last used date
            Dim LastRunDate As Date = GetParameterValue(lastUsedDate)
            If Date.Compare(Date.Today, LastRunDate) < 0 Then
                If IsAllowToResetKey = isApplicationRegisteredYes Then
                    SetParameterValue(VersionType, PublicTrialDateModifyExpired)
                    Exit Sub
                Else
                    'reset remaining day to 0
                    SetParameterValue(TrialRemainingDays, "0")
                    SetParameterValue(VersionType, PublicTrialExpired)
                    Exit Sub
                End If
            End If

            ' Last used date should be less or equal to % total expire date
            Dim ExpiredDate As Date = FirstRunDate.AddDays(CInt(GetParameterValue(TotalTrialDay)))
            If Date.Compare(LastRunDate, ExpiredDate) > 0 Then
                If IsAllowToResetKey = isApplicationRegisteredYes Then
                    SetParameterValue(VersionType, PublicTrialDateModifyExpired)
                    Exit Sub
                Else
                    'reset remaining day to 0
                    SetParameterValue(TrialRemainingDays, "0")
                    SetParameterValue(VersionType, PublicTrialExpired)
                    Exit Sub
                End If
            End If

            Dim RemainingDay As Integer = CInt(GetParameterValue(TrialRemainingDays))
            Dim GetTimeDifference As TimeSpan = Now.Subtract(FirstRunDate)
            ' remaining days =  total trial days - number of days consumed since first run
            RemainingDay = CInt(GetParameterValue(TotalTrialDay)) - GetTimeDifference.Days
            SetParameterValue(TrialRemainingDays, RemainingDay.ToString)
            SetParameterValue(lastUsedDate, Date.Today.ToString)
            If RemainingDay <= 0 Then
                SetParameterValue(VersionType, PublicTrialExpired)
                Exit Sub
            End If

        End If
    End Sub

    ''' <summary>
    ''' Change to registered version to registered expired version if todays date is greater than the % total trial day with  first run date. 
    ''' </summary>
    Private Sub ChangeRegisteredApplicationOnTodaysDateBase()
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Exit Sub
        End If
        Dim CurrentApplicationMode As String = GetParameterValue(VersionType)
        Dim IsAllowToResetKey As Object = GetParameterValue(IsAllowToResetDate)
        Dim RegisterRemainingDay As String = GetParameterValue(RegisterRemainingDays)
        If RegisterRemainingDay = DummyValue Then
            Exit Sub
        End If
        If CurrentApplicationMode = PublicRegistered Then
            ' Todaysdate should be greater than or equal first run date
            Dim FirstRunDate As Date = GetParameterValue(FirstUsedDate)
            If Date.Compare(FirstRunDate, Date.Today) > 0 Then
                If IsAllowToResetKey = isApplicationRegisteredYes Then
                    SetParameterValue(VersionType, PublicRegisteredDateModifyExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Exit Sub
                Else
                    'reset remaining day to 0
                    SetParameterValue(RegisterRemainingDays, "0")
                    SetParameterValue(VersionType, PublicRegisteredExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Exit Sub
                End If
            End If

            ' Todaysdate should be greater than or equal Last used date
            Dim LastRunDate As Date = GetParameterValue(lastUsedDate)
            If Date.Compare(Date.Today, LastRunDate) < 0 Then
                If IsAllowToResetKey = isApplicationRegisteredYes Then
                    SetParameterValue(VersionType, PublicRegisteredDateModifyExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Exit Sub
                Else
                    'reset remaining day to 0
                    SetParameterValue(RegisterRemainingDays, "0")
                    SetParameterValue(VersionType, PublicRegisteredExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Exit Sub
                End If
            End If

            ' Last used date should be less or equal to % total expire date
            Dim ExpiredDate As Date = FirstRunDate.AddDays(CInt(GetParameterValue(TotalTrialDay)))
            If Date.Compare(LastRunDate, ExpiredDate) > 0 Then
                If IsAllowToResetKey = isApplicationRegisteredYes Then
                    SetParameterValue(VersionType, PublicRegisteredDateModifyExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Exit Sub
                Else
                    'reset remaining day to 0
                    SetParameterValue(RegisterRemainingDays, "0")
                    SetParameterValue(VersionType, PublicRegisteredExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Exit Sub
                End If
            End If

            Dim RemainingDay As Integer = CInt(GetParameterValue(RegisterRemainingDays))
            Dim GetTimeDifference As TimeSpan = Now.Subtract(FirstRunDate)
            ' remaining days =  total trial days - number of days consumed since first run
            RemainingDay = CInt(GetParameterValue(TotalTrialDay)) - GetTimeDifference.Days
            SetParameterValue(RegisterRemainingDays, RemainingDay.ToString)
            SetParameterValue(lastUsedDate, Date.Today.ToString)
            If RemainingDay <= 0 Then
                SetParameterValue(VersionType, PublicRegisteredExpired)
                SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reset Registry when System date changes forwards or changes in between. If todays date is less than first run date or last used date, system date manipulate. Its only allow those user who deals with IsAllowToResetDate enabled else disabled and reset false.
    ''' </summary>
    ''' <param name="ResetKeyValue">Reset key Value</param>
    ''' <returns>Return false if date is not reset.</returns>
    Public Function ResetRegistry(ByVal ResetKeyValue As String) As Boolean
        If IsRootKeyAndCreatedKeyDefine() = False Then
            Return (False)
        End If

        Dim IsAllowToResetKey As String = GetParameterValue(IsAllowToResetDate)

        If IsAllowToResetKey = isApplicationRegisteredNo Then
            Return (False)
        End If

        Dim ParameterKeyValue As String = GetParameterValue(ResetCodeForDate)

        If (ParameterKeyValue <> ResetKeyValue) Then
            Return (False)
        End If
        Dim FirstRunDate As Date = GetParameterValue(FirstUsedDate)
        Dim LastRunDate As Date = GetParameterValue(lastUsedDate)

        If Date.Compare(FirstRunDate, Date.Today) > 0 Or Date.Compare(LastRunDate, Date.Today) > 0 Then
            'Must be correct system date to reset the registry
            Return (False)
        Else

            Dim GetTimeDifference As TimeSpan
            Dim RemainingTrialDay As Integer
            Dim RegistryMode As String = GetParameterValue(VersionType)
            GetTimeDifference = Now.Subtract(FirstRunDate)
            RemainingTrialDay = CInt(GetParameterValue(TotalTrialDay)) - GetTimeDifference.Days
            If RegistryMode = PublicRegisteredDateModifyExpired Then
                'Remove extra day consumed due to change in system date
                SetParameterValue(RegisterRemainingDays, RemainingTrialDay.ToString)
                'With reset the day count, update last usesd date to current system date
                SetParameterValue(lastUsedDate, Date.Today.ToString)
                'Now mark the registry as registered
                SetParameterValue(VersionType, PublicRegistered)
                SetParameterValue(IsApplicationRegistered, isApplicationRegisteredYes)
                If RemainingTrialDay <= 0 Then
                    SetParameterValue(VersionType, PublicRegisteredExpired)
                    SetParameterValue(IsApplicationRegistered, isApplicationRegisteredNo)
                    Return (True)
                End If
            ElseIf RegistryMode = PublicTrialDateModifyExpired Then
                'Remove extra day consumed due to change in system date
                SetParameterValue(TrialRemainingDays, RemainingTrialDay.ToString)
                'With reset the day count, update last usesd date to current system date
                SetParameterValue(lastUsedDate, Date.Today.ToString)
                'Now mark the registry as trial
                SetParameterValue(VersionType, PublicTrial)
                If RemainingTrialDay <= 0 Then
                    SetParameterValue(VersionType, PublicTrialExpired)
                    Return (True)
                End If
            End If
        End If
        Return (True)
    End Function

End Class
