/*
 * Defines a keyed value store for evaluation, with a separately settable dictionary of named
 * parameters.
 */
using System.Collections.Generic;
namespace RuleEvaluator
{
    public interface IContext<T>
    {
        object GetValue(T key);
        void SetValue(T key, object value);
        Dictionary<string, object> GetParameters();
        void SetParameters(Dictionary<string, object> parameters);
    }
}
