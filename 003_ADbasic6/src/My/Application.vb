Namespace My
    ''' <summary>
    ''' Start von ADbasic6: das Hauptfenster ist die Standardinstanz FHauptform, die auch die
    ''' Dialoge aufrufen.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            EnableVisualStyles = True
            ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MainForm = Global.ADbasic6.FHauptform
        End Sub
    End Class
End Namespace
