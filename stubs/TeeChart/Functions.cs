// Stand-in for the chart control's calculated series (Steema.TeeChart.Functions): only the base
// type, so that the namespace the tree imports exists; no calculation is used.
namespace Steema.TeeChart.Functions
{
    public abstract class Function
    {
        public double Period { get; set; }
    }
}
