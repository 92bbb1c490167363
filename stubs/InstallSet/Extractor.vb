' Stand-in for the install set ProGoldi2InstallB.exe, the self-extracting package that InstallProgress
' downloads and runs. It lays out the six installers beside itself, where InstallProgress and
' InstallMenu run them; each is the installer stand-in (the file "installer" here, embedded), with
' its run bit set.
' Usage: mono ProGoldi2InstallB.exe (Mono runs it without a run bit).
Imports System.IO

Public Module Extractor
    Private ReadOnly Installers() As String = {"PGUtilities/CrystalReports/CRRedist2005_x86.msi", "Runtime/ACCESSRT.MSI",
        "ProGold/SetupProGoldi2.msi", "PGUtilities/Vista_Install.msi", "Support/Tamrun90.exe", "SQLExpress/Setup.exe"}

    Public Sub Main()
        Dim oAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sFolder As String = Path.GetDirectoryName(oAssembly.Location)
        Dim aInstaller() As Byte
        Using oIn As Stream = oAssembly.GetManifestResourceStream("installer"), oBuffer As New MemoryStream
            oIn.CopyTo(oBuffer)
            aInstaller = oBuffer.ToArray
        End Using
        For Each sInstaller As String In Installers
            Dim sPath As String = Path.Combine(sFolder, sInstaller)
            Directory.CreateDirectory(Path.GetDirectoryName(sPath))
            File.WriteAllBytes(sPath, aInstaller)
            Process.Start("chmod", "+x """ & sPath & """").WaitForExit()
            Console.WriteLine("Extracted " & sPath)
        Next
    End Sub
End Module
