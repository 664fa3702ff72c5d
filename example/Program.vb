Imports System.Windows.Forms

' An example host: it licenses itself through LicenseControl at start-up, then runs its own window.
Module Program

    <STAThread>
    Sub Main()
        LicenseControl.Reg.RegStart("ExampleApp", 1)
        Application.Run(New Form With {.Text = "ExampleApp"})
    End Sub

End Module
