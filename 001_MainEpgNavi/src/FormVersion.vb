' When the form loads, it reads the version of the running assembly and shows it in the version
' label.
Imports System.Reflection

Public Class FormVersion

    Private Sub FormVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim SakiAs As Assembly
        Dim SakiAssemblyName As AssemblyName

        SakiAs = Assembly.GetExecutingAssembly()
        SakiAssemblyName = SakiAs.GetName()

        lbl_Version.Text = "ver." + SakiAssemblyName.Version.Major.ToString _
                                  + "." + SakiAssemblyName.Version.Minor.ToString _
                                  + "." + SakiAssemblyName.Version.Build.ToString _
                                  + " (" + SakiAssemblyName.Version.Revision.ToString + ")"

    End Sub

End Class
