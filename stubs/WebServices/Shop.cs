// Stand-in for the maker's shop, product and licence service (WebApi, contract WebApiServiceSoap). It answers
// from the data files (products, derivates, countries, users, coupons, payment methods) and keeps the orders it is
// sent. An order is unpaid, so CompleteOrder refuses it, until the test's own "pay" call marks it paid. Serial-key
// activation and the evaluation (licence) calls always refuse.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace WebServices
{
    internal sealed class Shop
    {
        public const string Namespace = "http://weatherdata.example/";

        private sealed class Order
        {
            public Guid CountryId;
            public string[] Address;
            public readonly List<(Guid Derivate, int Amount)> Positions = new List<(Guid, int)>();
            public Guid CouponId = Guid.Empty;
            public string PaymentMethod;
            public bool Paid;
            public bool Completed;
        }

        private readonly string baseAddress;
        private readonly List<string[]> products, derivates, countries, users, coupons;
        private readonly List<string> paymentMethods;
        private readonly Dictionary<Guid, Order> orders = new Dictionary<Guid, Order>();

        public Shop(string dataPath, string baseAddress)
        {
            this.baseAddress = baseAddress;
            products = Read(dataPath, "products.txt");
            derivates = Read(dataPath, "derivates.txt");
            countries = Read(dataPath, "countries.txt");
            users = Read(dataPath, "users.txt");
            coupons = Read(dataPath, "coupons.txt");
            paymentMethods = Read(dataPath, "payment-methods.txt").Select(f => f[0]).ToList();
        }

        // Lines of ";"-separated fields; empty lines and lines starting with "#" are left out.
        public static List<string[]> Read(string dataPath, string name) =>
            File.ReadAllLines(Path.Combine(dataPath, name)).Where(l => l.Trim() != "" && !l.StartsWith('#')).Select(l => l.Split(';')).ToList();

        public void SetPaid(Guid orderId)
        {
            lock (orders) GetOrder(orderId).Paid = true;
        }

        public byte[] Call(string operation, Arguments a)
        {
            lock (orders)
            {
                switch (operation)
                {
                    case "GetProduct": return Packing.Pack(Find(products, 0, a.Text("pKey") ?? "", "product")[1]);
                    case "GetProductProperty":
                        string productId = a.PackedGuid("pProductId").ToString(), property = a.Packed("pPropertyName");
                        string[] entry = products.FirstOrDefault(p => p[1] == productId && p[2] == property) ?? throw new ServiceFault("Unknown product property " + property);
                        return Packing.Pack(string.Join(";", entry.Skip(3)).Replace("{base}", baseAddress));
                    case "GetProductDerivate": return Packing.Pack(Find(derivates, 0, a.Text("pTypeKey"), "product type")[1]);
                    case "ValidateLogin": return Packing.PackBoolean(FindUser(a) != null);
                    case "GetUserData": return Packing.Pack((FindUser(a) ?? throw new ServiceFault("Invalid login.")).Skip(2).ToArray());
                    case "GetCountries": return Packing.Pack(countries.SelectMany(c => new[] { c[0], c[1] }).ToArray());
                    case "CreateOrder": return Packing.Pack(CreateOrder(a).ToString());
                    case "AddOrderPosition":
                        string derivateId = a.PackedGuid("pProductDerivateId").ToString();
                        Find(derivates, 1, derivateId, "product derivate");
                        int amount = int.Parse(a.Text("pAmount"), CultureInfo.InvariantCulture);
                        if (amount < 1) throw new ServiceFault("The amount must be at least 1.");
                        GetOrder(a).Positions.Add((Guid.Parse(derivateId), amount));
                        return Packing.PackBoolean(true);
                    case "IsPaymentMethodAllowed":
                        GetOrder(a);
                        return Packing.PackBoolean(paymentMethods.Contains(a.Text("pPaymentMethodeCode")));
                    case "IsVatActive": return Packing.PackBoolean(Find(countries, 0, GetOrder(a).CountryId.ToString(), "country")[2] == "1");
                    case "GetOrderTotal": return Packing.Pack(Total(GetOrder(a)).ToString("0.00", CultureInfo.InvariantCulture));
                    case "GetCouponCode": return Packing.Pack(GetOrder(a).CouponId.ToString());
                    case "ApplyCouponCode":
                        Order order = GetOrder(a);
                        string[] coupon = coupons.FirstOrDefault(c => c[0] == a.Packed("pCouponCode"));
                        if (coupon == null) return Packing.Pack("Unknown coupon code.");
                        order.CouponId = Guid.Parse(coupon[1]);
                        return Packing.Pack("");
                    case "SetPaymentData":
                        string method = a.Packed("pType");
                        if (!paymentMethods.Contains(method)) throw new ServiceFault("Payment method not allowed: " + method);
                        GetOrder(a).PaymentMethod = method;
                        return Packing.PackBoolean(true);
                    case "CompleteOrder":
                        Order completed = GetOrder(a);
                        completed.Completed = completed.Paid && completed.PaymentMethod != null;
                        return Packing.PackBoolean(completed.Completed);
                    case "GetPayPalCheckoutLink":
                        GetOrder(a);
                        return Packing.Pack(baseAddress + "checkout?order=" + a.PackedGuid("pOrderId"));
                    case "ActivateSerialKey":
                    case "IsSerialKeyActivated":
                    case "RemoveActivations":
                    case "RegisterEvaluationAction": return Packing.PackBoolean(false);
                    case "GetSerialKeyStatus": return Packing.Pack("refused");
                    case "GetRemainingEvaluationActions": return Packing.Pack("0");
                    default: throw new ServiceFault("Unknown operation " + operation);
                }
            }
        }

        private static string[] Find(List<string[]> table, int column, string value, string what) =>
            table.FirstOrDefault(r => r[column] == value) ?? throw new ServiceFault("Unknown " + what + " " + value);

        // A user with that name (or e-mail address) and password: name; password; the user data fields.
        private string[] FindUser(Arguments a)
        {
            string name = a.Text("pEMailOrUserName"), password = a.Packed("pPassword");
            return users.FirstOrDefault(u => u[0] == name && u[1] == password);
        }

        private Guid CreateOrder(Arguments a)
        {
            var order = new Order
            {
                CountryId = Guid.Parse(a.Text("pCountryId")),
                Address = new[] { "pEMailAddress", "pFirstName", "pLastName", "pStreet", "pZipCode", "pCity", "pState" }.Select(a.Text).ToArray(),
            };
            Find(countries, 0, order.CountryId.ToString(), "country");
            if (string.IsNullOrEmpty(order.Address[0])) throw new ServiceFault("The e-mail address is missing.");
            var id = Guid.NewGuid();
            orders.Add(id, order);
            return id;
        }

        private Order GetOrder(Arguments a) => GetOrder(a.PackedGuid("pOrderId"));

        private Order GetOrder(Guid id) => orders.TryGetValue(id, out Order order) ? order : throw new ServiceFault("Unknown order " + id);

        private decimal Total(Order order)
        {
            decimal total = order.Positions.Sum(p => decimal.Parse(Find(derivates, 1, p.Derivate.ToString(), "product derivate")[2], CultureInfo.InvariantCulture) * p.Amount);
            if (order.CouponId != Guid.Empty)
                total -= total * decimal.Parse(Find(coupons, 1, order.CouponId.ToString(), "coupon")[2], CultureInfo.InvariantCulture) / 100;
            return total;
        }
    }
}
