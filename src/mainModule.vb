''' <summary>
''' Joins the command-line arguments into one space-separated string in sArg, then runs frmMain as
''' the application's main form.
''' </summary>
Public Module mainModule

    Public sArg As String = ""

    Public Sub Main(ByVal Args() As String)

        '--getting the command lines
        If Args.Length > 0 Then
            Dim s_arg_i As String
            For Each s_arg_i In Args
                ' The first argument is stored alone so no leading space appears; arguments a and
                ' b give "a b".
                If sArg = "" Then
                    sArg = s_arg_i
                Else
                    sArg = sArg & " " & s_arg_i
                End If
            Next
        End If

        ' Blocks until frmMain closes, so sArg is already filled when the form loads.
        Application.Run(frmMain)
    End Sub
End Module
