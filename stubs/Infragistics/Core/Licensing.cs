// Stand-in for the control suite's licensing types. No licence key ships with this program, so
// UltraLicenseProvider grants none: LicenseManager.Validate in the suite's controls throws
// LicenseException. Only a test's own call may set GrantedForTests.
using System;
using System.ComponentModel;

namespace Infragistics.Shared
{
	public interface IUltraLicensedComponent
	{
		UltraLicense License { get; }
	}

	public partial class UltraLicense : License
	{
		private readonly string licenseKey;

		internal UltraLicense(Type type)
		{
			this.licenseKey = type.FullName;
		}

		public override string LicenseKey { get { return this.licenseKey; } }

		public override void Dispose() { }
	}

	public partial class UltraLicenseProvider : LicenseProvider
	{
		/// <summary>Set by the test assemblies only; nothing in the program sets it.</summary>
		internal static bool GrantedForTests;

		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			if (GrantedForTests)
				return new UltraLicense(type);
			if (allowExceptions)
				throw new LicenseException(type, instance, "No licence is installed for " + type.FullName + ".");
			return null;
		}
	}

	public abstract partial class UltraProductInfoBase
	{
		protected UltraProductInfoBase(string productName, string productFullName, string productCode, Guid productId)
		{
			this.ProductName = productName;
			this.ProductFullName = productFullName;
			this.ProductCode = productCode;
			this.ProductId = productId;
		}

		public string ProductName { get; private set; }
		public string ProductFullName { get; private set; }
		public string ProductCode { get; private set; }
		public Guid ProductId { get; private set; }
	}

	public partial class UltraProductInfo : UltraProductInfoBase
	{
		public UltraProductInfo(string productName, string productFullName, string productCode, Guid productId, bool isSuite)
			: this(productName, productFullName, productCode, productId, isSuite, 0, 0)
		{
		}

		public UltraProductInfo(string productName, string productFullName, string productCode, Guid productId, bool isSuite, byte edition, byte unlimitedEdition)
			: base(productName, productFullName, productCode, productId)
		{
			this.IsSuite = isSuite;
			this.Edition = edition;
			this.UnlimitedEdition = unlimitedEdition;
		}

		public bool IsSuite { get; private set; }
		public byte Edition { get; private set; }
		public byte UnlimitedEdition { get; private set; }
	}

	[AttributeUsage(AttributeTargets.Class, Inherited = false)]
	public abstract partial class UltraLicenseBaseAttribute : Attribute
	{
		protected UltraLicenseBaseAttribute(string componentName)
		{
			this.ComponentName = componentName;
		}

		public string ComponentName { get; private set; }

		public abstract UltraProductInfoBase[] GetLicensedWithProducts();
	}
}
