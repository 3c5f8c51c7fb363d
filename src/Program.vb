''' <summary>
''' The start. It stands in for the main window of the larger program, which is not part of this
''' project: DrameLor.exe [FormName] [setting=value ...] sets each named Settings1 value, converted
''' to the setting's type, and opens the named window (Form17 when none is named).
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Application.Run(Start(args))
    End Sub

    Public Function Start(ByVal args As String()) As Form
        Dim name As String = "Form17"
        For Each arg As String In args
            Dim eq As Integer = arg.IndexOf("="c)
            If eq < 0 Then
                name = arg
            Else
                Dim key As String = arg.Substring(0, eq)
                Dim kind As Type = Settings1.Default.Properties(key).PropertyType
                Settings1.Default(key) = ComponentModel.TypeDescriptor.GetConverter(kind).ConvertFromInvariantString(arg.Substring(eq + 1))
            End If
        Next
        Return CType(Activator.CreateInstance(Type.GetType("DrameLor." & name, True)), Form)
    End Function
End Module
