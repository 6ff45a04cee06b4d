namespace Ponto4DLL.Example
{
    using System;
    using System.Runtime.InteropServices;
    using Ponto4ComObject;

    /// <summary>
    /// Subscribes to the events of a device object the way the runtime does for a Ponto4DLL COM
    /// object, with the stand-in of stubs/Ponto4ComObject in the COM server's place.
    /// </summary>
    internal static class Program
    {
        private static void Main()
        {
            var equipamento = new ComObject();
            // The runtime reads ComEventInterface from the event interface and creates the provider
            // it names for the COM object; add_ and remove_ then go to that provider.
            var eventos = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(__clsEQUIPAMENTO_Event), typeof(ComEventInterfaceAttribute));
            var provider = (__clsEQUIPAMENTO_Event)Activator.CreateInstance(eventos.EventProvider, equipamento);
            Guid iid = eventos.SourceInterface.GUID;

            __clsEQUIPAMENTO_ProcessoEventHandler processo = (ref TipoProcessoEquipamento tipoProcesso, ref int valorAtual, ref int valorTotal) =>
            {
                Console.WriteLine("Processo: type {0}, {1} of {2}", tipoProcesso, valorAtual, valorTotal);
                valorAtual = valorTotal;
            };
            __clsEQUIPAMENTO_MudaEstadoEventHandler mudaEstado = estado => Console.WriteLine("MudaEstado: {0}", estado);
            provider.add_Processo(processo);
            provider.add_MudaEstado(mudaEstado);
            Console.WriteLine("Advised cookies: {0}", string.Join(", ", equipamento.Cookies(iid)));

            object[] args = { (TipoProcessoEquipamento)1, 3, 10 };
            equipamento.Fire(iid, "Processo", args);
            Console.WriteLine("valorAtual back at the source: {0}", args[1]);
            equipamento.Fire(iid, "MudaEstado", (TipoEstadoEquipamento)2);

            provider.remove_MudaEstado(mudaEstado);
            Console.WriteLine("After remove_MudaEstado, advised cookies: {0}", string.Join(", ", equipamento.Cookies(iid)));
            equipamento.Fire(iid, "MudaEstado", (TipoEstadoEquipamento)3);
            // Removing processo too, the last handler, would end in Marshal.ReleaseComObject of the
            // connection point, which only a real COM object passes (see README).
        }
    }
}
