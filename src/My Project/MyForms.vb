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

            Public Shared Function GetFormInstances() As MyForms
                Return Forms
            End Function

            ' The quality dialog (HeadlessEdge2 fills RuntimeState.N, shows it, reads RuntimeState.O).
            Public ReadOnly Property j As Select_res
                Get
                    Return Select_res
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
