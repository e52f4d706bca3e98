namespace pelrorixTaxCompany
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface: the name pelrorixTaxClass stands for. It carries the IID of _pelrorixTax
    /// and adds no members of its own.
    /// </summary>
    [ComImport]
    [Guid("9ED2178A-2ACE-4EF7-B2D7-2E30ED289F17")]
    [CoClass(typeof(pelrorixTaxClass))]
    public interface pelrorixTax : _pelrorixTax, __pelrorixTax_Event
    {
    }
}
