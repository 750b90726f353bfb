Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

''' <summary>
''' The master page of the laboratory pages, ~/LabResult/LabResultHome.master: a plain document
''' with jQuery and the MasterHead placeholder in its head, and a server form holding the
''' ScriptManager (page methods on) and the DoctorContentPlaceHolder placeholder in its body.
''' Built in code and mapped by bin/labresulthome.master.compiled, like the precompiled pages.
''' </summary>
Public Class LabResultHome
    Inherits System.Web.UI.MasterPage

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Dim frmMain As New HtmlForm
        frmMain.ID = "frmMain"
        frmMain.Controls.Add(New ScriptManager With {.ID = "ScriptManager1", .EnablePageMethods = True})
        frmMain.Controls.Add(CreatePlaceHolder("DoctorContentPlaceHolder"))
        Controls.Add(New LiteralControl("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf & "<meta charset=""utf-8"" />" & vbCrLf & "<title>Laboratory Work List</title>" & vbCrLf &
                                        "<script type=""text/javascript"" src=""/javascript/jquery/jquery.min.js""></script>" & vbCrLf))
        Controls.Add(CreatePlaceHolder("MasterHead"))
        Controls.Add(New LiteralControl("</head>" & vbCrLf & "<body>" & vbCrLf))
        Controls.Add(frmMain)
        Controls.Add(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' A placeholder holding the content page's template of the same name.
    ''' </summary>
    Private Function CreatePlaceHolder(ByVal strID As String) As ContentPlaceHolder
        Dim ctrl As New ContentPlaceHolder
        ctrl.ID = strID
        ContentPlaceHolders.Add(strID.ToLower)
        If ContentTemplates IsNot Nothing AndAlso ContentTemplates(strID) IsNot Nothing Then
            InstantiateInContentPlaceHolder(ctrl, CType(ContentTemplates(strID), ITemplate))
        End If
        Return ctrl
    End Function

End Class
