Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module modParameter

#Region "Lecture et ecriture de parametres"

    ''' <summary>
    ''' Reads an instance parameter as a double and scales it by dblUnite, e.g. a stored 2.5 with
    ''' dblUnite 2 returns 5.
    ''' </summary>
    Public Function kerReadParameterDouble(rvtEnt As Element, txtParam As String, dblUnite As Double) As Double
        Dim rvtValeur As Double

        Try
            rvtValeur = rvtEnt.Parameter(txtParam).AsDouble * dblUnite
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la lecture du paramétre " & txtParam & vbCrLf & ex.Message)
            ' Any exception, including a lookup that yields Nothing, is logged and returns 1,
            ' which callers cannot tell from a real reading of 1.
            rvtValeur = 1
        End Try

        Return rvtValeur
    End Function

    ''' <summary>
    ''' A failed text read is logged and returns Nothing, so callers must test for Nothing before
    ''' using the result.
    ''' </summary>
    Public Function kerReadParameterString(rvtEnt As Element, txtParam As String) As String
        Dim rvtValeur As String

        Try
            rvtValeur = rvtEnt.Parameter(txtParam).AsString
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la lecture du paramétre " & txtParam & vbCrLf & ex.Message)
            rvtValeur = Nothing
        End Try

        Return rvtValeur
    End Function

    ''' <summary>
    ''' Reads from the element's type, so the value is the one shared by every instance of that
    ''' type.
    ''' </summary>
    Public Function kerReadParameterDoubleType(rvtDoc As Document, rvtEnt As Element, txtParam As String, dblUnite As Double) As Double
        Dim rvtValeur As Double

        Dim rvtElementType As Autodesk.Revit.DB.ElementId
        Dim rvtType As Autodesk.Revit.DB.ElementType

        ' The type lookup sits outside the Try, so an exception here reaches the caller; only the
        ' parameter read is guarded.
        rvtElementType = rvtEnt.GetTypeId

        rvtType = rvtDoc.GetElement(rvtElementType)

        Try
            rvtValeur = rvtType.Parameter(txtParam).AsDouble * dblUnite
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la lecture du paramétre " & txtParam & vbCrLf & ex.Message)
            rvtValeur = 1
        End Try

        Return rvtValeur
    End Function

    ''' <summary>
    ''' Text counterpart of kerReadParameterDoubleType; a failed read returns Nothing.
    ''' </summary>
    Public Function kerReadParameterStringType(rvtDoc As Document, rvtEnt As Element, txtParam As String) As String
        Dim rvtValeur As String

        Dim rvtElementType As Autodesk.Revit.DB.ElementId
        Dim rvtType As Autodesk.Revit.DB.ElementType

        rvtElementType = rvtEnt.GetTypeId

        rvtType = rvtDoc.GetElement(rvtElementType)

        Try
            rvtValeur = rvtType.Parameter(txtParam).AsString
        Catch ex As Exception
            kerDebugMsg("Erreur lors de la lecture du paramétre " & txtParam & vbCrLf & ex.Message)
            rvtValeur = Nothing
        End Try

        Return rvtValeur
    End Function

    ''' <summary>
    ''' Every writer here must run inside an open Revit transaction; otherwise Set throws and the
    ''' error only reaches the debug log.
    ''' </summary>
    Public Sub kerWriteParameterDouble(rvtEnt As Element, txtParam As String, myValeur As Double, modePouce As Boolean)
        ' With modePouce set, the value is divided by 304.8 first, e.g. 609.6 becomes 2; otherwise
        ' it is stored unchanged.
        If modePouce Then myValeur = myValeur / 304.8

        Try
            rvtEnt.Parameter(txtParam).Set(myValeur)
        Catch ex As Exception
            kerDebugMsg("Erreur lors de l'écriture du paramétre " & txtParam & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Failures, including a missing parameter, are only logged; the caller gets no result to
    ''' check.
    ''' </summary>
    Public Sub kerWriteParameterString(rvtEnt As Element, txtParam As String, myValeur As String)
        Try
            rvtEnt.Parameter(txtParam).Set(myValeur)
        Catch ex As Exception
            kerDebugMsg("Erreur lors de l'écriture du paramétre " & txtParam & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the type, so the new value applies to every instance of that type, not only to
    ''' rvtEnt.
    ''' </summary>
    Public Sub kerWriteParameterDoubleType(rvtDoc As Document, rvtEnt As Element, _
                                         txtParam As String, myValeur As Double, modePouce As Boolean)
        Dim rvtElementType As Autodesk.Revit.DB.ElementId
        Dim rvtType As Autodesk.Revit.DB.ElementType

        rvtElementType = rvtEnt.GetTypeId

        rvtType = rvtDoc.GetElement(rvtElementType)

        ' Same 304.8 division as kerWriteParameterDouble, done after the type lookup.
        If modePouce Then myValeur = myValeur / 304.8

        Try
            rvtType.Parameter(txtParam).Set(myValeur)
        Catch ex As Exception
            kerDebugMsg("Erreur lors de l'écriture du paramétre " & txtParam & vbCrLf & ex.Message)
        End Try

    End Sub

    Public Sub kerWriteParameterStringType(rvtDoc As Document, rvtEnt As Element, _
                                           txtParam As String, myValeur As String)
        Dim rvtElementType As Autodesk.Revit.DB.ElementId
        Dim rvtType As Autodesk.Revit.DB.ElementType

        rvtElementType = rvtEnt.GetTypeId

        rvtType = rvtDoc.GetElement(rvtElementType)

        Try
            rvtType.Parameter(txtParam).Set(myValeur)
        Catch ex As Exception
            kerDebugMsg("Erreur lors de l'écriture du paramétre " & txtParam & vbCrLf & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Lists the element's parameter names separated by semicolons, e.g. Width and Height give
    ''' "Width;Height".
    ''' </summary>
    Public Function kerParameters(entity As Element) As String
        Dim strListParameter As String = ""
        Dim strNomParam As String

        Dim rvtListParameter As ParameterSet
        Dim rvtParameter As Parameter

        rvtListParameter = entity.Parameters
        ' Each name gets a trailing semicolon that is cut after the loop; with no parameters, Left
        ' would receive -1 and throw.
        For Each rvtParameter In rvtListParameter
            strNomParam = rvtParameter.Definition.Name
            strListParameter = strListParameter & strNomParam & ";"
        Next

        ' supprimer le dernier caractère
        strListParameter = Left(strListParameter, Len(strListParameter) - 1)

        Return strListParameter
    End Function

    ''' <summary>
    ''' Same list as kerParameters, taken from the element's type found through GetTypeId and
    ''' GetElement.
    ''' </summary>
    Public Function kerParametersType(rvtDoc As Document, entity As Element) As String
        Dim strListParameter As String = ""
        Dim strNomParam As String

        Dim rvtElementType As Autodesk.Revit.DB.ElementId
        Dim rvtType As Autodesk.Revit.DB.ElementType

        Dim rvtListParameter As ParameterSet
        Dim rvtParameter As Parameter

        rvtElementType = entity.GetTypeId

        rvtType = rvtDoc.GetElement(rvtElementType)

        ' Nothing here is guarded, so a failed type lookup throws straight to the caller.
        rvtListParameter = rvtType.Parameters
        For Each rvtParameter In rvtListParameter
            strNomParam = rvtParameter.Definition.Name
            strListParameter = strListParameter & strNomParam & ";"
        Next

        ' supprimer le dernier caractère
        strListParameter = Left(strListParameter, Len(strListParameter) - 1)

        Return strListParameter

    End Function

#End Region

End Module
