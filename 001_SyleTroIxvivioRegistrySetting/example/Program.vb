Imports SyleTro.IxvivioRegistrySetting

' Usage: TrialExample.exe <trial days>
Module Program
    Sub Main(ByVal args() As String)
        Dim settings As New RegistrySettings
        settings.CurrentRootRegistry = RegistrySettings.RootRegistryKey.HKEY_CURRENT_USER
        settings.CurrentRegistryKey = "Software\TrialExample"
        ' Only the first run, when the key is missing, creates it and starts the date-based trial
        ' from args(0), so later runs read the stored trial instead of restarting it and need no
        ' argument.
        If Not settings.IsKeyExist(settings.CurrentRegistryKey) Then
            settings.CreateRegistryKey(settings.CurrentRegistryKey)
            settings.SetApplicationTrialOnDateBase(args(0))
        End If
        Console.WriteLine("Status: " & settings.ApplicationCurrentStatus.ToString)
        Console.WriteLine("Trial days left: " & settings.GetTrialRemainingDay)
        Console.WriteLine("Last used date: " & settings.ApplicationLastUsedDate)
    End Sub
End Module
