' Starts the program by setting up the script runtime and then running the main form. If setup
' fails, the message is only shown in a box and startup goes on.
Imports ScriptNET.Runtime

Friend Module Program

    '---------------------------------------------------------------------------
    <STAThread()> _
    Sub Main()
        '--------------------------------------------------------------------------
		Try
			RuntimeHost.Initialize()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try

		Application.EnableVisualStyles()
		Application.SetCompatibleTextRenderingDefault(False)
		Application.Run(New MainFrm())
	End Sub

End Module
