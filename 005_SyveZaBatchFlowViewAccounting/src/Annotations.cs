using System;

namespace SyveZa.BatchFlow.View.Accounting
{
  /// <summary>
  /// Code-analysis annotation: how a method or constructor behaves for given inputs, e.g.
  /// "Row: null => halt". The package's attribute of this name is for methods only, and the
  /// constructors here carry it too.
  /// </summary>
  [AttributeUsage(AttributeTargets.Method | AttributeTargets.Constructor, AllowMultiple = true)]
  internal sealed class ContractAnnotationAttribute : Attribute
  {
    public ContractAnnotationAttribute(string Contract) { this.Contract = Contract; }

    public string Contract { get; }
  }

  /// <summary>
  /// Code-analysis annotation: the member is used, though not from code (e.g. from XAML).
  /// </summary>
  [AttributeUsage(AttributeTargets.All)]
  internal sealed class UsedImplicitlyAttribute : Attribute { }
}

namespace System.Diagnostics.CodeAnalysis
{
  /// <summary>
  /// Nullable analysis: the return value is never null (public from .NET Core 3.0, absent from
  /// .NET Framework 4.8).
  /// </summary>
  [AttributeUsage(AttributeTargets.Field | AttributeTargets.Parameter | AttributeTargets.Property | AttributeTargets.ReturnValue)]
  internal sealed class NotNullAttribute : Attribute { }
}
