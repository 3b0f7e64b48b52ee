' Keeps a saved list of backup status notifications in one application setting, each keyed by a
' short code. Every public query first calls CheckNewNotifications. That call reloads the list
' from the setting, re-evaluates the backup, configuration, server space and expiration settings
' to add, refresh or remove entries, and writes the list back. GetNextNotificationToBeRaised then
' picks the first entry not raised within the last 1440 minutes, restamps it and saves again, so
' that entry is skipped until the interval passes again. Entries are structures, so each change
' replaces an element by appending a copy and removing the old one, which moves it to the end of
' the list.
Imports System.Collections.ObjectModel
Imports LibraryIx
Imports StringHelpers
Imports App.Scheduling
Namespace BackupIx
''' <summary>
''' Gestionnaire de notifications
''' </summary>
Partial Public Class NotificationManager
  ''' <summary>
  ''' Minimum gap between two raises of the same notification. 1440 minutes is 24 hours, and
  ''' GetNextNotificationToBeRaised compares it against lastDateTimeNotified.
  ''' </summary>
  Private Const NotificationIntervalMinutes As Int32 = 1440

#Region " Classes/Structures/Enumerations "
  ''' <summary>
  ''' Types de <see cref="Notification">notification</see>
  ''' </summary>
  Public Enum NotificationCriticality As Integer
    ''' <summary>
    ''' SaveConfig stores these numeric values and the loader converts them back, so changing a
    ''' value breaks notifications that are already saved.
    ''' </summary>
    Info = 10
    Warning = 20
    Critical = 30
  End Enum

  ''' <summary>
  ''' Notification pouvant être déclenchée par l'Organizer
  ''' </summary>
  Public Structure Notification
    ''' <summary>
    ''' An empty code marks the default value returned when nothing matches, and
    ''' GetActiveNotifications filters such entries out.
    ''' </summary>
    Public code As String
    Public isActive As Boolean
    Public message As String
    Public lastDateTimeNotified As DateTime
    Public criticality As NotificationCriticality
  End Structure
#End Region


  ''' <summary>
  ''' In-memory copy of the saved list. CheckNewNotifications clears and rebuilds it from the
  ''' setting on every call, so a change lasts only if SaveConfig runs afterwards.
  ''' </summary>
  Private notifications As New Collection(Of Notification)

  ''' <summary>
  ''' Codes and messages must not contain either separator, because SaveConfig joins fields with
  ''' them unescaped. The loader splits on the same characters written as literals, so both places
  ''' must change together.
  ''' </summary>
  Private Const FieldSeparator As String = ";"
  Private Const LineSeparator As String = "#"


#Region " Recuperer les messages "

  ''' <summary>
  ''' Obtenir sous forme de chaine de caractere les notifications en cours
  ''' </summary>
  Public Function GetActiveNotificationsString() As String
    Dim message As String = ""
    For Each notif As Notification In Me.GetActiveNotifications()
      ' Warning and Info use the identical encoded prefix, so these two levels read the same in
      ' this text. Any other criticality value gets no prefix.
      Select Case notif.criticality
        Case NotificationCriticality.Critical
          message &= StringDecoder.DecodeBase64Unicode("QQBUAFQARQBOAFQASQBPAE4AIAA6ACAAIAAgAA==")
        Case NotificationCriticality.Warning
          message &= StringDecoder.DecodeBase64Unicode("SQBOAEYATwBSAE0AQQBUAEkATwBOACAAOgAgAA==")
        Case NotificationCriticality.Info
          message &= StringDecoder.DecodeBase64Unicode("SQBOAEYATwBSAE0AQQBUAEkATwBOACAAOgAgAA==")
      End Select
      message &= notif.message & Environment.NewLine
    Next
    ' An empty result means no active entry produced text, and a fixed encoded default message is
    ' returned instead.
    Select Case message
      Case ""
        ' Pas de notif
        message = StringDecoder.DecodeBase64Unicode("QQB1AGMAdQBuACAAbQBlAHMAcwBhAGcAZQAgAGQAJwBlAHIAcgBlAHUAcgA=")
    End Select
    Return message
  End Function

  ''' <summary>
  ''' Recupere les notifications affichables
  ''' </summary>
  ''' <returns>liste des notifications affichables</returns>
  Public Function GetActiveNotifications() As Collection(Of Notification)
    ' Refreshes and saves the list before filtering, so the result reflects the current settings.
    ' The filter checks only for a non-empty code, not isActive.
    Me.CheckNewNotifications()
    Dim activeNotifications As New Collection(Of Notification)
    For index As Int32 = 0 To Me.notifications.Count - 1
      If Me.notifications.Item(index).code <> "" Then
        activeNotifications.Add(Me.notifications.Item(index))
      End If
    Next
    Return activeNotifications
  End Function

  ''' <summary>
  ''' Obtient la prochaine notification a afficher
  ''' </summary>
  Public Function GetNextNotificationToBeRaised() As Notification
    Me.CheckNewNotifications()
    For Each notif As Notification In Me.notifications
      If notif.code <> "" Then
        ' Entries are checked in list order, and every update moves an entry to the end, so
        ' recently restamped ones are visited last. Example: an entry last raised at 08:00
        ' yesterday becomes due again after 08:00 today.
        If notif.lastDateTimeNotified.AddMinutes(NotificationManager.NotificationIntervalMinutes) < DateTime.Now Then
          ' GetNotification restamps the entry with the current time and moves it. Returning right
          ' away matters, because continuing this For Each after the collection changed would
          ' throw.
          Dim toRaise As Notification = Me.GetNotification(notif.code)
          ' Saving persists the new timestamp, so the next call, which reloads from the setting,
          ' skips this entry for another interval.
          Me.SaveConfig()
          Return toRaise
        End If
      End If
    Next
    ' Nothing is the default structure with an empty code, and callers recognise "none due" by
    ' that empty code.
    Return Nothing
  End Function

  ''' <summary>
  ''' Charger les notifications en cours depuis la configuration
  ''' </summary>
  Private Function LoadCurrentNotificationsFromConfiguration() As Boolean
    Try
      ' Clearing first means that a failure partway through leaves only the entries parsed before
      ' it.
      Me.notifications.Clear()
      Dim notificationNames As String = StringDecoder.DecodeBase64Unicode("TgBvAHQAaQBmAGkAYwBhAHQAaQBvAG4ATABpAHMAdAA=")
      Dim currentNotifications As String = SettingManager.GetApplicationSetting(notificationNames)
      Dim splitter() As Char = {"#"c}
      ' SaveConfig ends every record with the separator, so the last split element is empty and
      ' the length check skips it.
      Dim existingNotifications() As String = currentNotifications.Split(splitter)
      For Each notificationLine As String In existingNotifications
        With notificationLine
          If notificationLine.Length > 0 Then
            ' Fields are code, numeric criticality, isActive, timestamp and message, in
            ' SaveConfig's order. The conversions to enum, Boolean and Date are implicit, the date
            ' using current culture rules. A missing field or a bad value throws into the Catch.
            Dim entries() As String = notificationLine.Split(";"c)

            Dim curNotification As New Notification()
            curNotification.code = entries(0)
            curNotification.criticality = entries(1)
            curNotification.isActive = entries(2)
            curNotification.lastDateTimeNotified = entries(3)
            curNotification.message = entries(4)

            Me.notifications.Add(curNotification)
          End If
        End With
      Next
      Return True
    Catch ex As Exception
      ' Any exception ends the load with False, and CheckNewNotifications then skips both
      ' evaluation and saving.
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Cette methode permet d'identifier des mises a jour de notifications
  ''' </summary>
  Private Sub CheckNewNotifications()
    ' Stops before any check or save, so a partially loaded list is never written back over the
    ' setting.
    If Not Me.LoadCurrentNotificationsFromConfiguration() Then
      Return
    End If

    ' Vérification que le fichier de configuration serveur est à jour
    If SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA")) <> 1 Then
      Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("QgBOAEMA"), StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4AIABCAGEAYwBrAHUAcABJAHgAIABuACcAZQBzAHQAIABwAGEAcwAgAGMAbwBuAGYAaQBnAHUAcgDpAA=="), NotificationCriticality.Warning)
    Else
      Me.DisableNotification(StringDecoder.DecodeBase64Unicode("QgBOAEMA"))
    End If

    ' Le dernier backup a-t-il réussi?
    If SettingManager.GetApplicationSettingDbl(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) <> 1 And SettingManager.GetApplicationSettingDbl(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABOAHUAbQBiAGUAcgBFAHIAcgBvAHIAcwA=")) > 0 Then
      Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("TABCAEUA"), StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4AIABpAGwAIAB5ACAAZQB1ACAAZABlAHMAIABlAHIAcgBlAHUAcgBzACAAcABlAG4AZABhAG4AdAAgAGwAYQAgAGQAZQByAG4AaQDoAHIAZQAgAHMAYQB1AHYAZQBnAGEAcgBkAGUA"), NotificationCriticality.Critical)
    Else
      Me.DisableNotification(StringDecoder.DecodeBase64Unicode("TABCAEUA"))
    End If

    ' Y-a-t-il eu des erreurs avec le dernier service de backup?
    If SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) <> 1 And SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABTAHQAYQB0AHUAcwA=")) = 40 Then
      ' Il y a eu des erreurs
      Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("TABCAEYA"), StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4AIABsAGEAIABkAGUAcgBuAGkA6AByAGUAIABzAGEAdQB2AGUAZwBhAHIAZABlACAAbgBlACAAcwAnAGUAcwB0ACAAcABhAHMAIAB0AGUAcgBtAGkAbgDpAGUA"), NotificationCriticality.Critical)
    Else
      Me.DisableNotification(StringDecoder.DecodeBase64Unicode("TABCAEYA"))
    End If

    ' Vérifier qu'au moins un répertoire est configuré
    Dim dirList As New LibraryIx.DirectoryListManager
    ' AndAlso and And share precedence and group left to right, so CountDirectories runs even when
    ' the first setting is not 1.
    If SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA")) = 1 AndAlso SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) <> 1 And dirList.CountDirectories() = 0 Then
      ' Pas de répertoires configurés => Erreur de config
      Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("TgBEAEQA"), StringDecoder.DecodeBase64Unicode("SQBsACAAbgAnAHkAIABhACAAYQB1AGMAdQBuACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAOAAIABzAGEAdQB2AGUAZwBhAHIAZABlAHIA"), NotificationCriticality.Warning)
    Else
      Me.DisableNotification(StringDecoder.DecodeBase64Unicode("TgBEAEQA"))
    End If

    Dim daysSinceLastBackup As Double
    ' The grouping is the same as above, so IsElapsedDaysExceeded is called in every case. Its
    ' argument daysSinceLastBackup then feeds the message below.
    If SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA")) = 1 AndAlso SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) <> 1 And ScheduleWindow.IsElapsedDaysExceeded(daysSinceLastBackup) Then
      ' Exactly 1 day takes the first suffix literal, and any other value under 10000, including
      ' fractions such as 1.5, takes the second. At 10000 days or more neither branch runs, so an
      ' existing entry is kept unchanged rather than removed.
      If daysSinceLastBackup = 1 Then
        Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("TABCAE8A"), StringDecoder.DecodeBase64Unicode("TABhACAAZABlAHIAbgBpAOgAcgBlACAAcwBhAHUAdgBlAGcAYQByAGQAZQAgAHIAZQBtAG8AbgB0AGUAIADgACAAcABsAHUAcwAgAGQAZQAgAA==") & daysSinceLastBackup & StringDecoder.DecodeBase64Unicode("IABqAG8AdQByAA=="), NotificationCriticality.Warning)
      ElseIf daysSinceLastBackup < 10000 Then
        Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("TABCAE8A"), StringDecoder.DecodeBase64Unicode("TABhACAAZABlAHIAbgBpAOgAcgBlACAAcwBhAHUAdgBlAGcAYQByAGQAZQAgAHIAZQBtAG8AbgB0AGUAIADgACAAcABsAHUAcwAgAGQAZQAgAA==") & daysSinceLastBackup & StringDecoder.DecodeBase64Unicode("IABqAG8AdQByAHMA"), NotificationCriticality.Warning)
      End If
    Else
      Me.DisableNotification(StringDecoder.DecodeBase64Unicode("TABCAE8A"))
    End If

    ' Occupation de l'espace serveur
    If SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA")) = 1 Then
      ' Skipped when the configuration setting is not 1, when either value is not numeric, or when
      ' the quota is not positive, which also avoids dividing by zero. In those cases an existing
      ' entry stays as it is.
      If IsNumeric(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAVABvAHQAYQBsAEYAaQBsAGUAVgBvAGwAdQBtAGUA"))) AndAlso IsNumeric(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAUQB1AG8AdABhAA=="))) AndAlso SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAUQB1AG8AdABhAA==")) > 0 Then
        ' Percentage of the quota in use. Example: a volume of 85 over a quota of 100 gives 85.
        Dim curServerDiskSpaceRequired As Double = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAVABvAHQAYQBsAEYAaQBsAGUAVgBvAGwAdQBtAGUA")) / SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAUQB1AG8AdABhAA==")) * 100
        ' CInt rounds to the nearest integer, with halves going to even. Example: 85 gives a
        ' warning whose text includes 100 - 85 = 15, 120 gives critical, and 79.4 becomes 79 and
        ' removes the entry.
        Select Case CInt(curServerDiskSpaceRequired)
          Case Is >= 100
            Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("RgBTAEwA"), StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4AIABpAGwAIABuAGUAIAByAGUAcwB0AGUAIABwAGwAdQBzACAAZABlACAAcABsAGEAYwBlACAAZABpAHMAcABvAG4AaQBiAGwAZQAgAHMAdQByACAAbABlACAAcwBlAHIAdgBlAHUAcgA="), NotificationCriticality.Critical)
          Case Is >= 80
            Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("RgBTAEwA"), StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4AIABpAGwAIABuAGUAIAByAGUAcwB0AGUAIABwAGwAdQBzACAAcQB1AGUAIAA=") & (100 - CInt(curServerDiskSpaceRequired)) & StringDecoder.DecodeBase64Unicode("JQAgAGQAZQAgAHAAbABhAGMAZQAgAGQAaQBzAHAAbwBuAGkAYgBsAGUAIABzAHUAcgAgAGwAZQAgAHMAZQByAHYAZQB1AHIA"), NotificationCriticality.Warning)
          Case Else
            Me.DisableNotification(StringDecoder.DecodeBase64Unicode("RgBTAEwA"))
        End Select
      End If
    End If

    ' Expiration
    If CBool(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA"))) Then
      ' A value that is not a date leaves any existing entry unchanged.
      If IsDate(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIARQB4AHAAaQByAGEAdABpAG8AbgBEAGEAdABlAA=="))) Then
        Dim expirationDate As DateTime = SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIARQB4AHAAaQByAGEAdABpAG8AbgBEAGEAdABlAA=="))
        If (DateTime.Now > expirationDate) Then
          ' Date d'expiration dépassée
          Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("UwBFAEQA"), StringDecoder.DecodeBase64Unicode("TAAnAGEAYgBvAG4AbgBlAG0AZQBuAHQAIABlAHMAdAAgAGUAeABwAGkAcgDpACwAIABsAGUAcwAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAcwAgAG4AZQAgAHAAZQB1AHYAZQBuAHQAIABwAGwAdQBzACAAcwBlACAAZgBhAGkAcgBlAA=="), NotificationCriticality.Critical)
        Else
          ' Bientôt expiration? Expiration<=15 j
          Dim remainingDaysBeforeExpiration As TimeSpan = expirationDate - DateTime.Now
          ' Remaining days are rounded with CInt. Example: 15.4 gives 15 and a warning showing 15,
          ' while 15.6 gives 16 and removes the entry.
          Select Case CInt(remainingDaysBeforeExpiration.TotalDays)
            Case Is <= 15
              Me.AddNotificationInfo(StringDecoder.DecodeBase64Unicode("UwBFAEQA"), StringDecoder.DecodeBase64Unicode("RQB4AHAAaQByAGEAdABpAG8AbgAgAGQAZQAgAGwAJwBhAGIAbwBuAG4AZQBtAGUAbgB0ACAAZABhAG4AcwAgAA==") & CInt(remainingDaysBeforeExpiration.TotalDays) & StringDecoder.DecodeBase64Unicode("IABqAG8AdQByAHMA"), NotificationCriticality.Warning)
            Case Else
              Me.DisableNotification(StringDecoder.DecodeBase64Unicode("UwBFAEQA"))
          End Select
        End If
      End If
    End If

    ' Save the config
    Me.SaveConfig()
  End Sub

#End Region

#Region " Manage notification "

  ''' <summary>
  ''' Trouve une notification
  ''' </summary>
  Private Function IsNotificationFound(ByVal code As String, ByRef foundNotification As Notification) As Boolean
    ' The ByRef parameter is the loop variable, so on True it holds the first entry with that
    ' code. On False it holds the last entry visited, or stays unchanged when the list is empty,
    ' and callers ignore it then.
    For Each foundNotification In Me.notifications
      Select Case foundNotification.code
        Case code
          Return True
      End Select
    Next
    Return False
  End Function

  ''' <summary>
  ''' Obtenir une notification par son code
  ''' </summary>
  ''' <param name="code">code de la notification</param>
  ''' <returns>notification ou notification.isActive = false si erreur</returns>
  Private Function GetNotification(ByVal code As String) As Notification
    ' The default value, with an empty code and zero fields.
    Dim existingNotification As Notification = Nothing
    If Me.IsNotificationFound(code, existingNotification) Then

      Dim toGet As Notification = Nothing
      toGet.code = existingNotification.code
      toGet.criticality = existingNotification.criticality
      ' The copy is forced active and stamped with the current time, which is what
      ' GetNextNotificationToBeRaised compares against the interval.
      toGet.isActive = True
      toGet.lastDateTimeNotified = DateTime.Now
      toGet.message = existingNotification.message
      ' Add then Remove. Remove uses structure value equality and drops the first equal element,
      ' which is the original because the copy sits at the end.
      Me.notifications.Add(toGet)
      Me.notifications.Remove(existingNotification)
      Return toGet
    End If
    ' Not found gives the default structure with an empty code.
    Return Nothing
  End Function

  ''' <summary>
  ''' Ajouter une notification informative
  ''' </summary>
  Private Sub AddNotificationInfo(ByVal code As String, ByVal message As String, ByVal criticality As NotificationCriticality)
    Dim foundNotification As Notification = Nothing
    Dim notifExists As Boolean = Me.IsNotificationFound(code, foundNotification)

    ' Si notif pas existante, on en ajoute une nouvelle
    If Not (notifExists) Then
      Dim newNotification As Notification = Nothing
      newNotification.criticality = criticality
      newNotification.isActive = True
      ' New entries get a fixed timestamp that CDate parses from an encoded string under current
      ' culture rules.
      newNotification.lastDateTimeNotified = CDate(StringDecoder.DecodeBase64Unicode("MAAxAC8AMAAxAC8AMQA5ADAAMAA="))
      newNotification.message = message
      newNotification.code = code
      Me.notifications.Add(newNotification)
    Else
      ' Si la notif existe deja, on la met à jour
      Dim updatedNotification As Notification = Nothing
      updatedNotification.code = code
      updatedNotification.criticality = criticality
      updatedNotification.isActive = True
      ' Keeping the old timestamp means a refreshed message or criticality, such as a changed day
      ' count, does not restart the raise interval.
      updatedNotification.lastDateTimeNotified = foundNotification.lastDateTimeNotified
      updatedNotification.message = message
      ' Same replace pattern as in GetNotification. If nothing changed, the copy equals the
      ' original, and Remove still drops the earlier element.
      Me.notifications.Add(updatedNotification)
      Me.notifications.Remove(foundNotification)
    End If
  End Sub

  ''' <summary>
  ''' Desactive la notification si existante
  ''' </summary>
  ''' <param name="code">code de la notification a desactiver</param>
  Private Sub DisableNotification(ByVal code As String)
    Dim toDisable As Notification = Nothing
    If Me.IsNotificationFound(code, toDisable) Then
      ' The entry is removed rather than marked inactive. If the condition returns,
      ' AddNotificationInfo recreates it with the fixed initial timestamp and the interval starts
      ' over.
      Me.notifications.Remove(toDisable)
    End If
  End Sub

  ''' <summary>
  ''' Enregistrer les notifications en cours dans la configuration
  ''' </summary>
  Private Sub SaveConfig()
    Dim currentNotifications As String = ""
    For Each notif As Notification In Me.notifications
      ' Each record reads CODE;20;True;<date>;<message># with criticality as its number, and with
      ' isActive and the date in their default string forms, which the loader converts back.
      currentNotifications &= notif.code & FieldSeparator & CInt(notif.criticality) & FieldSeparator & notif.isActive & FieldSeparator & notif.lastDateTimeNotified & FieldSeparator & notif.message & LineSeparator
    Next
    ' Written to the same encoded key that the loader reads.
    SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("TgBvAHQAaQBmAGkAYwBhAHQAaQBvAG4ATABpAHMAdAA="), currentNotifications)
  End Sub

#End Region


End Class
End Namespace
