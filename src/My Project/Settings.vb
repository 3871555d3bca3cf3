Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' 화면초기화는 besik_ControlsSize 를 Nothing 으로 저장한다. Nothing 을 쓰지 않는 설정 저장소(Mono)에서도
        ''' 초기화되도록 빈 목록으로 저장한다.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            If besik_ControlsSize Is Nothing Then besik_ControlsSize = New System.Collections.Specialized.StringCollection
        End Sub
    End Class
End Namespace
