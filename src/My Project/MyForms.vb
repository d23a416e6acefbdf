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

            ' TEMP
            Public ReadOnly Property i As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property k As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property g As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property b As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property ach As Object
                Get
                    Return New Form
                End Get
            End Property
            Public ReadOnly Property ThemeColors As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property ThemeForm As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public Shared Function GetFormInstances() As MyForms
                Return Forms
            End Function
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
