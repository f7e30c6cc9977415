' Starts the program: a form is created, and the message loop runs only if both setup checks
' succeed; otherwise Main returns and the program ends.
Option Strict On
Option Explicit On 

Class Launch

#Region " Main "

   <STAThread()> _
   Public Shared Sub Main()

      Dim TempForm As Form1

      TempForm = New Form1()

      If TempForm.LinkToMapInfo Then
         If Form1.OpenNcellFile Then
            TempForm.ConfigureMenu()

            ' Runs a message loop with no main form, so closing a form does not end it.
            System.Windows.Forms.Application.Run()
         End If
      End If

   End Sub

#End Region

End Class

#Region " CommException "

Class CommException
   Inherits ApplicationException
   Public Sub New(ByVal Reason As String)
      MyBase.New(Reason)
   End Sub
End Class

#End Region
