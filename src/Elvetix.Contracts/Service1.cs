/*
 * Sample service: GetData echoes the number inside a sentence, and GetDataUsingDataContract
 * appends "Suffix" to the text when the flag is set.
 */
using System;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Elvetix.Contracts
{
    public class Service1 : IService1
    {
        public string GetData(int value)
        {
            return string.Format("You entered: {0}", value);
        }

        public CompositeType GetDataUsingDataContract(CompositeType composite)
        {
            // A null composite raises ArgumentNullException.
            if (composite == null)
            {
                throw new ArgumentNullException("composite");
            }
            if (composite.BoolValue)
            {
                composite.StringValue += "Suffix";
            }
            // The same instance passed in is modified and returned.
            return composite;
        }
    }
}
