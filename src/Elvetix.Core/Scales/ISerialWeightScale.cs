using System;

namespace Elvetix.Core.Scales
{
    /// <summary>A scale on a serial port.</summary>
    public interface ISerialWeightScale : IDisposable
    {
        double GetWeight();
        string GetWeightWithUnits();
        int GetStatus();
    }
}
