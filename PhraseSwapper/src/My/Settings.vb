Namespace My

    Partial Friend NotInheritable Class MySettings

        ' ctsleuPhraseSwap.SaveUserOptions edits the two StringCollections in place (Clear, AddRange).
        ' Mono's settings provider writes such a value only after it has been assigned, so both are
        ' assigned to themselves before each save; on .NET this changes nothing.
        Private Sub MySettings_SettingsSaving(sender As Object, e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            Me("opt_AcquireFormulaExclusion") = Me("opt_AcquireFormulaExclusion")
            Me("opt_SwapFormulaExclusion") = Me("opt_SwapFormulaExclusion")
        End Sub
    End Class
End Namespace
