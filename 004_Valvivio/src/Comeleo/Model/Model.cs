/*
 * Plain data holders for order records: a Customer owns its Address, and a Representative carries
 * only an Id and a single Name1.
 */
namespace Comeleo.Model
{
    public class Address
    {
        public string Street { get; set; }
        public string ZipCode { get; set; }
        public string City { get; set; }
        public string Country { get; set; }
        public string CountryCode { get; set; }
    }

    public class Customer
    {
        public Customer()
        {
            // Creating the Address up front lets callers set Customer.Address.Street and the other
            // address fields on a new Customer without a null check.
            Address = new Address();
        }
        public int Id { get; set; }
        public string Name1 { get; set; }
        public string Name2 { get; set; }
        public string Name3 { get; set; }
        public Address Address { get; set; }
    }

    public class Representative
    {
        public int Id { get; set; }
        public string Name1 { get; set; }
    }
}
