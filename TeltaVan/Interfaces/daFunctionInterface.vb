' Contract for computing a Double result from one input value and a coefficient array.
Namespace Interfaces
Public Interface daFunctionInterface
    Function GetFn(pX As Double, ByVal pCoefficients() As Double) As Double
End Interface
End Namespace
