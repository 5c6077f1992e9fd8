namespace System.Diagnostics.Effects
{
    /// <summary>Marks a class or method for strict effects checking.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Method)]
    public sealed class StrictAttribute : Attribute
    {
    }

    /// <summary>Marks a method or parameter as not changing any state.</summary>
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Parameter)]
    public sealed class ImmutableAttribute : Attribute
    {
    }

    /// <summary>Marks a method, parameter or return value as writable.</summary>
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Parameter | AttributeTargets.ReturnValue)]
    public sealed class WritableAttribute : Attribute
    {
    }

    /// <summary>Marks a method as only reading instance state.</summary>
    [AttributeUsage(AttributeTargets.Method)]
    public sealed class ReadableAttribute : Attribute
    {
    }
}
