' Stores and reads application settings as strings through RegistryAccess, scoped by
' MySQL.ConnInfo.CustomerCompany. Every Shared method builds its own RegistryAccess, so the class
' keeps no state and the calls may come in any order. Keys fall into two groups. Global keys such
' as reload_page and printer_name are written as plain names. Per-user keys are prefixed with the
' text of MySQL.ConnInfo.GetConnEmplDaridFromWinReg, and the print-copies pair can add a task
' prefix in front of that. Getters return the stored string, or an empty string if anything inside
' the Try throws; failures are passed to ExceptionMessage and never rethrown.
Imports JalbeRa.Core

Namespace Info
   ''' <summary>
   ''' Each Get...FromWinReg and Set...ToWinReg pair must build exactly the same key string, or they
   ''' will read and write different entries without any error.
   ''' </summary>
   Public Class VariousInfo

      ''' <summary>
      ''' Reads a global key that has no employee prefix, so every user under the same
      ''' CustomerCompany scope sees one shared value.
      ''' </summary>
      Public Shared Function GetReloadPageFromWinReg() As String
         ' RegistryAccess is constructed before the Try, so an exception from the constructor or
         ' from reading CustomerCompany reaches the caller instead of ExceptionMessage; every
         ' method below has the same shape.
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         ' Preset so that a read which throws returns an empty string rather than Nothing, the
         ' default for a String function result.
         GetReloadPageFromWinReg = ""
         Try
            ' The second argument, "1" here, differs from getter to getter; the result is returned
            ' as raw text, so callers convert it themselves.
            GetReloadPageFromWinReg = aRegistryAccess.GetStringRegistryValue("reload_page", "1")
         Catch e As System.Exception
            ' The label names the method so the message can be traced; the exception is swallowed
            ' and the preset empty string is returned.
            ExceptionMessage(e.Message, "Info.VariousInfo.GetReloadPageFromWinReg")
         Finally
            ' This only clears the local reference; nothing is disposed or closed here.
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' aValue is written unchecked, so an empty or non-numeric string is stored as given and
      ''' comes back the same way from the getter.
      ''' </summary>
      Public Shared Sub SetReloadPageToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("reload_page", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetReloadPageToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' The key is the text of GetConnEmplDaridFromWinReg followed by the setting name, with no
      ''' separator: if it yields 12, the key is "12show_switch_state". That call sits inside the
      ''' Try, so its failure also ends in ExceptionMessage and an empty result.
      ''' </summary>
      Public Shared Function GetShowSwitchStateFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetShowSwitchStateFromWinReg = ""
         Try
            GetShowSwitchStateFromWinReg = aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "show_switch_state", "1")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetShowSwitchStateFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Builds the same prefixed key as GetShowSwitchStateFromWinReg; a value written under one
      ''' prefix is not visible once GetConnEmplDaridFromWinReg returns something else.
      ''' </summary>
      Public Shared Sub SetShowSwitchStateToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "show_switch_state", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetShowSwitchStateToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub


      ''' <summary>
      ''' Per-user entry: the key carries the employee prefix, so each user keeps a separate
      ''' machine_prid value.
      ''' </summary>
      Public Shared Sub SetMachinePridToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "machine_prid", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetMachinePridToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub


      ''' <summary>
      ''' Passes "0" with the key, unlike the switch-state getters above, which pass "1"; an empty
      ''' result means the read threw.
      ''' </summary>
      Public Shared Function GetMachinePridFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetMachinePridFromWinReg = ""
         Try
            GetMachinePridFromWinReg = aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "machine_prid", "0")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetMachinePridFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Per-user like show_switch_state, but the value passed with the key is "0" rather than "1".
      ''' </summary>
      Public Shared Function GetRefreshSwitchStateFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetRefreshSwitchStateFromWinReg = ""
         Try
            GetRefreshSwitchStateFromWinReg = aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "refresh_switch_state", "0")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetRefreshSwitchStateFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Writes under the same prefixed refresh_switch_state key that
      ''' GetRefreshSwitchStateFromWinReg reads.
      ''' </summary>
      Public Shared Sub SetRefreshSwitchStateToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "refresh_switch_state", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetRefreshSwitchStateToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' The copy count comes back as a string, with "2" passed alongside the key; callers that
      ''' parse it must also handle the empty string returned on failure.
      ''' </summary>
      Public Shared Function GetPrintCopiesCountFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetPrintCopiesCountFromWinReg = ""
         Try
            GetPrintCopiesCountFromWinReg = aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "print_copies_count", "2")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetPrintCopiesCountFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' The value is not checked to be numeric before it is stored.
      ''' </summary>
      Public Shared Sub SetPrintCopiesCountToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "print_copies_count", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetPrintCopiesCountToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' aTask goes in front of the employee prefix: with task "A" and prefix 12, the key is
      ''' "A12print_copies_count". No separator is added, so task "1" with prefix 2 builds
      ''' "12print_copies_count", which is the same key the task-less getter uses for prefix 12. An
      ''' empty aTask gives exactly the task-less key.
      ''' </summary>
      Public Shared Function GetPrintCopiesCountFromWinRegByTask(ByVal aTask As String) As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetPrintCopiesCountFromWinRegByTask = ""
         Try
            GetPrintCopiesCountFromWinRegByTask = aRegistryAccess.GetStringRegistryValue(aTask + MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "print_copies_count", "2")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetPrintCopiesCountFromWinRegByTask")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Must concatenate in the same order as GetPrintCopiesCountFromWinRegByTask, task first and
      ''' then the employee prefix; an empty aTask writes the same entry as
      ''' SetPrintCopiesCountToWinReg.
      ''' </summary>
      Public Shared Sub SetPrintCopiesCountToWinRegByTask(ByVal aTask As String, ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(aTask + MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString + "print_copies_count", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetPrintCopiesCountToWinRegByTask")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Global key with no employee prefix, so it reads the same whichever employee value is
      ''' current.
      ''' </summary>
      Public Shared Function GetUserConnectTypeFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetUserConnectTypeFromWinReg = ""
         Try
            GetUserConnectTypeFromWinReg = aRegistryAccess.GetStringRegistryValue("user_connect_type", "0")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetUserConnectTypeFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Global write; it changes the value for every user under this CustomerCompany scope.
      ''' </summary>
      Public Shared Sub SetUserConnectTypeToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("user_connect_type", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetUserConnectTypeToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Global key with "0" passed alongside it; the layout value is returned as text for the
      ''' caller to interpret.
      ''' </summary>
      Public Shared Function GetOperationsCardsLayoutFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetOperationsCardsLayoutFromWinReg = ""
         Try
            GetOperationsCardsLayoutFromWinReg = aRegistryAccess.GetStringRegistryValue("operations_cards_layout", "0")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetOperationsCardsLayoutFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Writes the global operations_cards_layout entry read by
      ''' GetOperationsCardsLayoutFromWinReg.
      ''' </summary>
      Public Shared Sub SetOperationsCardsLayoutToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("operations_cards_layout", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetOperationsCardsLayoutToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub


      ''' <summary>
      ''' Global use_client_templates flag, written as whatever string the caller supplies.
      ''' </summary>
      Public Shared Sub SetUseClientTemplatesToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("use_client_templates", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetUseClientTemplatesToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Passes "0" with the key; callers treat the returned text as the flag value.
      ''' </summary>
      Public Shared Function GetUseClientTemplatesFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetUseClientTemplatesFromWinReg = ""
         Try
            GetUseClientTemplatesFromWinReg = aRegistryAccess.GetStringRegistryValue("use_client_templates", "0")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetUseClientTemplatesFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Its matching getter, GetUseDefaultTemplateFromWinReg, appears further down and reads the
      ''' same global key.
      ''' </summary>
      Public Shared Sub SetUseDefaultTemplateToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("use_default_template", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetUseDefaultTemplateToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' The four values are written one after another inside one Try. If the third write throws,
      ''' custom_name and custom_address are already stored and custom_website is never written, so
      ''' the entries can end up out of step.
      ''' </summary>
      Public Shared Sub SetCustomInfoToWinReg(ByVal name As String, ByVal address As String, ByVal country As String,
                                              ByVal website As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("custom_name", name)
            aRegistryAccess.SetStringRegistryValue("custom_address", address)
            aRegistryAccess.SetStringRegistryValue("custom_country", country)
            aRegistryAccess.SetStringRegistryValue("custom_website", website)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetCustomInfoToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Global key, so one printer name is shared by every user under this CustomerCompany scope.
      ''' </summary>
      Public Shared Sub SetPrinterNameToWinReg(ByVal name As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("printer_name", name)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetPrinerNameToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' This is the only getter here that calls GetStringRegistryValue with the key alone. The
      ''' result for a missing entry therefore depends on that single-argument overload, not on a
      ''' value chosen here.
      ''' </summary>
      Public Shared Function GetPrinterNameFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetPrinterNameFromWinReg = ""
         Try
            GetPrinterNameFromWinReg = aRegistryAccess.GetStringRegistryValue("printer_name")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetPrinterNameFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function


      ''' <summary>
      ''' types is stored as one string; no splitting or checking of its comma-separated parts
      ''' happens here.
      ''' </summary>
      Public Shared Sub SetWriteOffTypesToWinReg(types As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue("writeoff_types", types)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetWriteOffTypesToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Returns the comma-separated list as a single string, with "0,1,2,7,8" passed alongside the
      ''' key; callers must split it themselves.
      ''' </summary>
      Public Shared Function GetWriteOffTypesFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetWriteOffTypesFromWinReg = ""
         Try
            GetWriteOffTypesFromWinReg = aRegistryAccess.GetStringRegistryValue("writeoff_types", "0,1,2,7,8")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetWriteOffTypesFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Passes an empty string alongside the key, so a failed read and an unset name both come
      ''' back as "".
      ''' </summary>
      Public Shared Function GetCustomNameFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetCustomNameFromWinReg = ""
         Try
            GetCustomNameFromWinReg = aRegistryAccess.GetStringRegistryValue("custom_name", "")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetCustomNameFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Same pattern as GetCustomNameFromWinReg; it reads the custom_address entry written by
      ''' SetCustomInfoToWinReg.
      ''' </summary>
      Public Shared Function GetCustomAddressFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetCustomAddressFromWinReg = ""
         Try
            GetCustomAddressFromWinReg = aRegistryAccess.GetStringRegistryValue("custom_address", "")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetCustomAddressFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Reads custom_country. An empty result cannot distinguish a failure from a value that was
      ''' never set.
      ''' </summary>
      Public Shared Function GetCustomCountryFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetCustomCountryFromWinReg = ""
         Try
            GetCustomCountryFromWinReg = aRegistryAccess.GetStringRegistryValue("custom_country", "")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetCustomCountryFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Reads custom_website, the last of the four entries written by SetCustomInfoToWinReg, so it
      ''' is the one skipped if an earlier write in that method throws.
      ''' </summary>
      Public Shared Function GetCustomWebsiteFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetCustomWebsiteFromWinReg = ""
         Try
            GetCustomWebsiteFromWinReg = aRegistryAccess.GetStringRegistryValue("custom_website", "")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetCustomWebsiteFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Reads the global key written by SetUseDefaultTemplateToWinReg, with "0" passed alongside
      ''' it.
      ''' </summary>
      Public Shared Function GetUseDefaultTemplateFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetUseDefaultTemplateFromWinReg = ""
         Try
            GetUseDefaultTemplateFromWinReg = aRegistryAccess.GetStringRegistryValue("use_default_template", "0")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetUseDefaultTemplateFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function


      ''' <summary>
      ''' Per-user switch state; with prefix 12 the key is "12produced_zero_switch_state", and "1"
      ''' is passed with it.
      ''' </summary>
      Public Shared Function GetProducedZeroSwitchStateFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetProducedZeroSwitchStateFromWinReg = ""
         Try
            GetProducedZeroSwitchStateFromWinReg =
               aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString +
                                                      "produced_zero_switch_state", "1")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetProducedZeroSwitchStateFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Must produce the same prefixed key as GetProducedZeroSwitchStateFromWinReg, including the
      ''' missing separator between the prefix and the name.
      ''' </summary>
      Public Shared Sub SetProducedZeroSwitchStateToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString +
                                                   "produced_zero_switch_state", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetProducedZeroSwitchStateToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Same layout as the zero variant, with "produced_partial_switch_state" as the suffix and
      ''' "1" passed with it.
      ''' </summary>
      Public Shared Function GetProducedPartialSwitchStateFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetProducedPartialSwitchStateFromWinReg = ""
         Try
            GetProducedPartialSwitchStateFromWinReg =
               aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString +
                                                      "produced_partial_switch_state", "1")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetProducedPartialSwitchStateFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Writes the per-user partial switch state under the current employee prefix.
      ''' </summary>
      Public Shared Sub SetProducedPartialSwitchStateToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString +
                                                   "produced_partial_switch_state", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetProducedPartialSwitchStateToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub

      ''' <summary>
      ''' Same layout as the zero and partial variants, with "produced_full_switch_state" as the
      ''' suffix.
      ''' </summary>
      Public Shared Function GetProducedFullSwitchStateFromWinReg() As String
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         GetProducedFullSwitchStateFromWinReg = ""
         Try
            GetProducedFullSwitchStateFromWinReg =
               aRegistryAccess.GetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString +
                                                      "produced_full_switch_state", "1")
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.GetProducedFullSwitchStateFromWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Function

      ''' <summary>
      ''' Writes the per-user full switch state; a later change of prefix leaves this entry behind
      ''' under the old key.
      ''' </summary>
      Public Shared Sub SetProducedFullSwitchStateToWinReg(ByVal aValue As String)
         Dim aRegistryAccess As New RegistryAccess(MySQL.ConnInfo.CustomerCompany)
         Try
            aRegistryAccess.SetStringRegistryValue(MySQL.ConnInfo.GetConnEmplDaridFromWinReg.ToString +
                                                   "produced_full_switch_state", aValue)
         Catch e As System.Exception
            ExceptionMessage(e.Message, "Info.VariousInfo.SetProducedFullSwitchStateToWinReg")
         Finally
            aRegistryAccess = Nothing
         End Try
      End Sub
   End Class


End Namespace
