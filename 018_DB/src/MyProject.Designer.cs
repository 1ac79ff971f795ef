#pragma warning disable 1591

namespace DBバックアップ_リストア {
    namespace My {
        
        [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
        [global::Microsoft.VisualBasic.HideModuleName()]
		internal sealed class MyProject
        {
            internal sealed class MyForms
            {
            }

            internal sealed class MyWebServices
            {
            }
        }
    }
}

#pragma warning restore 1591
