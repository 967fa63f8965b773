' Turns a Refrigerant value into the matching best-fit object by calling the Calculate function of
' the class named for that refrigerant. The caller passes one value, and a single Select Case
' picks one of 23 cases. That case returns the result of its Calculate at once. No state is kept
' between calls, so calls may come in any order.
Imports GalviNor.Physics.Refrigerants.BestFit

Namespace BestFit
    ''' <summary>
    ''' As a Module, its function is shared and is called without creating an instance.
    ''' </summary>
    Public Module BestFit
        ''' <summary>
        ''' Maps each Refrigerant value to its fit through that class's Calculate. Any value not
        ''' listed returns Nothing, so callers must handle it; in the gas Calculator a Nothing fit
        ''' ends as Decimal.MaxValue.
        ''' </summary>
        Public Function GetRefrigerantBestFit(Refrigerant As Refrigerant) As ARefrigerantBestFit
            ' Each case returns straight away, so at most one Calculate runs per call, and a
            ' case's place in the list has no effect.
            Select Case Refrigerant
                ' The parameter named Refrigerant hides the type name inside this function, so
                ' each case names the enum through its namespace; since Visual Basic ignores case,
                ' the lowercase refrigerants resolves to that namespace.
                Case refrigerants.Refrigerant.R22
                    Return R22.Calculate()
                Case refrigerants.Refrigerant.R410A
                    Return R410a.Calculate()
                Case refrigerants.Refrigerant.R717
                    Return R717.Calculate()
                Case refrigerants.Refrigerant.R744
                    Return R744.Calculate()
                Case refrigerants.Refrigerant.R507
                    Return R507.Calculate()
                Case refrigerants.Refrigerant.R422d
                    Return R422d.Calculate()
                Case refrigerants.Refrigerant.R123
                    Return R123.Calculate()
                Case refrigerants.Refrigerant.IsoButane
                    Return IsoButane.Calculate()
                Case refrigerants.Refrigerant.Ethane
                    Return Ethane.Calculate()
                Case refrigerants.Refrigerant.Ethylene
                    Return Ethylene.Calculate()
                Case refrigerants.Refrigerant.Methane
                    Return Methane.Calculate()
                Case refrigerants.Refrigerant.Propane
                    Return Propane.Calculate()
                Case refrigerants.Refrigerant.Propylene
                    Return Propylene.Calculate()
                Case refrigerants.Refrigerant.R134a
                    Return R134a.Calculate()
                Case refrigerants.Refrigerant.R404a
                    Return R404a.Calculate()
                Case refrigerants.Refrigerant.R407c
                    Return R407c.Calculate()
                Case refrigerants.Refrigerant.R422a
                    Return R422a.Calculate()
                Case refrigerants.Refrigerant.R422b
                    Return R422b.Calculate()
                Case refrigerants.Refrigerant.R422c
                    Return R422c.Calculate()
                Case refrigerants.Refrigerant.Butane
                    Return Butane.Calculate()
                Case refrigerants.Refrigerant.Isopentane
                    Return Isopentane.Calculate()
                Case refrigerants.Refrigerant.Pentane
                    Return Pentane.Calculate()
                Case refrigerants.Refrigerant.R245fa
                    Return R245fa.Calculate()

                ' A new Refrigerant value needs its own case above, or it falls through to
                ' Nothing.
                Case Else
                    ' This branch also catches an integer cast to Refrigerant that matches no
                    ' named member.
                    Return Nothing
            End Select
        End Function
    End Module

End Namespace
