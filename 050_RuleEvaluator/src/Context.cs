/*
 * Holds the values that rules are evaluated against, keyed by condition type and parameter name,
 * plus a separate dictionary of named parameters. GetValue sends PARAMETER keys to the parameters
 * dictionary by name and every other key to the internal dictionary. SetParameters must be called
 * before any PARAMETER lookup, or GetParameters throws.
 */
using System.Collections.Generic;
using RuleEvaluator.Builder.ExpressionBuilders;

namespace RuleEvaluator
{
    public class Context : IContext<ConditionKey>
    {
        /// <summary>
        /// The nested comparer makes two separate key objects with the same type and name match the
        /// same entry.
        /// </summary>
        Dictionary<ConditionKey, object> _dic = new Dictionary<ConditionKey, object>(new ConditionKeyEqualityComparer());
        
        public object GetValue(ConditionKey key)
        {
            object ret = null;
            // The parameter is already typed ConditionKey, so this is null only when key is null,
            // which takes the throw branch.
            ConditionKey condKey = key as ConditionKey;

            if (condKey != null)
            {
                if (condKey.ConditionType == ConditionTypeEnum.PARAMETER)
                {

                    // A missing name leaves ret null rather than throwing.
                    GetParameters().TryGetValue(condKey.ParameterName, out ret);                    
                }
                else
                {
                    _dic.TryGetValue(condKey, out ret);
                }

                return ret;
            }
            else
            {
                throw new System.Exception("[Context:GetValue] - Key type was not ConditionKey or null");
            }
        }

        public void SetValue(ConditionKey key, object value)
        {
            // Add throws if a key with the same type and name is already stored.
            _dic.Add(key, value);
        }

        private Dictionary<string, object> _parameters;
        public void SetParameters(Dictionary<string, object> parameters)
        {
            _parameters = parameters;
        }

        public Dictionary<string, object> GetParameters()
        {
            if (_parameters == null)
            {
                throw new System.Exception("[Context:GetParameters] - Could not get the Parameters dictionary");
            }

            return _parameters;
        }
    
        public class ConditionKeyEqualityComparer : IEqualityComparer<ConditionKey>
        {
            public bool Equals(ConditionKey x, ConditionKey y)
            {
                return (x.ConditionType == y.ConditionType && x.ParameterName == y.ParameterName);
            }

            public int GetHashCode(ConditionKey obj)
            {
                // A null ParameterName throws here, so every stored or looked-up key needs a name.
                return obj.ParameterName.GetHashCode() ^ obj.ConditionType.GetHashCode();
            }
        }
    }
}
