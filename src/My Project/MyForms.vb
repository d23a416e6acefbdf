Namespace My
    Partial Friend Module MyProject
        ' The forms the code reaches under other names.
        Partial Friend Class MyForms
            ' The main window.
            Public ReadOnly Property d As front
                Get
                    Return front
                End Get
            End Property

            ' The notice shown before the program ends.
            Public ReadOnly Property e As Closeinfo
                Get
                    Return Closeinfo
                End Get
            End Property
            Public ReadOnly Property bwa As Closeinfo
                Get
                    Return Closeinfo
                End Get
            End Property
            Public ReadOnly Property ResetForm As Closeinfo
                Get
                    Return Closeinfo
                End Get
            End Property

            ' The settings window and the sign-up form, as the main window's code names them.
            Public ReadOnly Property i As Sett
                Get
                    Return Sett
                End Get
            End Property
            Public ReadOnly Property g As Joinform
                Get
                    Return Joinform
                End Get
            End Property
            ' The browser window that takes an address the main window could not read.
            Public ReadOnly Property b As Edge
                Get
                    Return Edge
                End Get
            End Property
            Public Shared Function GetFormInstances() As MyForms
                Return Forms
            End Function

            ' The main window under the dialogs' names; it also holds the network check and the theme routine.
            Public ReadOnly Property MainForm As front
                Get
                    Return front
                End Get
            End Property
            Public ReadOnly Property NetworkForm As front
                Get
                    Return front
                End Get
            End Property
            Public ReadOnly Property ThemeForm As front
                Get
                    Return front
                End Get
            End Property
            Public ReadOnly Property ThemeColors As front
                Get
                    Return front
                End Get
            End Property

            ' The format picker (input RuntimeState.N, result RuntimeState.O).
            Public ReadOnly Property j As Select_res
                Get
                    Return Select_res
                End Get
            End Property

            ' The form OpenExe shows when the stored terms date or version check fails: Terms, whose accept
            ' stores the date and presses the main button again.
            Public ReadOnly Property k As Terms
                Get
                    Return Terms
                End Get
            End Property

            ' The point shop: opened from the account name, disposed for guests (front.3, front.7).
            Public ReadOnly Property ach As pointshop
                Get
                    Return pointshop
                End Get
            End Property
        End Class
    End Module
End Namespace

Namespace My
    ' My.aac.abe() and My.aac.abb(): the forms and the computer under their other names.
    Friend NotInheritable Class aac
        Public Shared Function abe() As MyProject.MyForms
            Return MyProject.Forms
        End Function

        Public Shared Function abb() As Devices.Computer
            Return MyProject.Computer
        End Function
    End Class
End Namespace
