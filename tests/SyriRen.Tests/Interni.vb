' Interni: accesso dei test ai membri non pubblici del programma (controlli Friend delle form,
' campi e metodi privati) per riflessione, e piccoli aiuti comuni ai test dei lavori.
Imports System.IO
Imports System.Reflection

Public Module Interni

    Private Const TUTTI As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Function Membro(t As Type, nome As String) As MemberInfo
        Do While t IsNot Nothing
            Dim m As MemberInfo = CType(t.GetField(nome, TUTTI), MemberInfo)
            If m Is Nothing Then m = t.GetProperty(nome, TUTTI)
            If m IsNot Nothing Then Return m
            t = t.BaseType
        Loop
        Throw New MissingMemberException(nome)
    End Function

    ''' <summary>Il valore del campo o della proprietà nome di o (anche privati).</summary>
    Public Function Campo(o As Object, nome As String) As Object
        Dim m = Membro(o.GetType(), nome)
        If TypeOf m Is FieldInfo Then Return DirectCast(m, FieldInfo).GetValue(o)
        Return DirectCast(m, PropertyInfo).GetValue(o, Nothing)
    End Function

    Public Sub ImpostaCampo(o As Object, nome As String, valore As Object)
        Dim m = Membro(o.GetType(), nome)
        If TypeOf m Is FieldInfo Then
            DirectCast(m, FieldInfo).SetValue(o, valore)
        Else
            DirectCast(m, PropertyInfo).SetValue(o, valore, Nothing)
        End If
    End Sub

    ''' <summary>Chiama il metodo nome di o (anche privato) con gli argomenti dati.</summary>
    Public Function Chiama(o As Object, nome As String, ParamArray argomenti() As Object) As Object
        Dim t As Type = o.GetType()
        Do While t IsNot Nothing
            For Each mi In t.GetMethods(TUTTI Or BindingFlags.DeclaredOnly)
                If mi.Name = nome AndAlso mi.GetParameters().Length = argomenti.Length Then
                    Try
                        Return mi.Invoke(o, argomenti)
                    Catch ex As TargetInvocationException
                        Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    End Try
                End If
            Next
            t = t.BaseType
        Loop
        Throw New MissingMethodException(nome)
    End Function

    ''' <summary>Un tipo del programma per nome completo (anche annidato privato: "SyriRen.frmMM+cl_BT_MM").</summary>
    Public Function TipoProgramma(nome As String) As Type
        Return GetType(SyriRen.frmMain).Assembly.GetType(nome, True)
    End Function

    ''' <summary>Serializza o in un file come fa il programma con i suoi file .dat/.mmp/.tt.</summary>
    Public Sub SerializzaSuFile(nomefile As String, o As Object)
        Using fs As New FileStream(nomefile, FileMode.Create)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(fs, o)
        End Using
    End Sub

    ''' <summary>Il nome di un file nuovo nella cartella comune dei test.</summary>
    Public Function FileProva(nome As String) As String
        AmbienteProva.ImpostaCartella()
        Dim f As String = AmbienteProva.Cartella & nome
        If File.Exists(f) Then File.Delete(f)
        Return f
    End Function

    ''' <summary>Vero se c sta tutto nell'area client del suo contenitore, e così ogni contenitore fino alla form.</summary>
    Public Function DentroLaForm(c As Control) As Boolean
        Do Until TypeOf c Is Form
            If Not c.Parent.ClientRectangle.Contains(c.Bounds) Then Return False
            c = c.Parent
        Loop
        Return True
    End Function

    ''' <summary>La finestra principale (istanza predefinita del programma), con la cartella dei test.</summary>
    Public Function Principale() As frmMain
        Dim f = AmbienteProva.FormPrincipale()
        AmbienteProva.ImpostaCartella()
        Return f
    End Function

End Module
