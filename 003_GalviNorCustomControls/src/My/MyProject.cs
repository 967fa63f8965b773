/*
 * Empty module class in the My namespace, with no members.
 */
#pragma warning disable
using Microsoft.VisualBasic.CompilerServices;

namespace GalviNor.CustomControls.My
{
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule]
    internal sealed class MyProject
    {
    }
}
