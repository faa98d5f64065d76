using RuleEvaluator.Builder.ExpressionBuilders;
using System;

namespace RuleEvaluator.Builder.ExpressionBuilders
{
    public class ConditionKey
    {
        /// <summary>
        /// The condition type tells a context which part of the event to read the value from.
        /// </summary>
        private ConditionTypeEnum _conditionType;
        /// <summary>
        /// The ConditionType associated with this key, the type can be used to take actions in appropriate processors. For example 
        /// if the type is Source, it means we should look at the source information in the events context.
        /// </summary>
        public ConditionTypeEnum ConditionType { get { return _conditionType; } set { _conditionType = value; } }
        
        private string _parameterName = String.Empty;
        /// <summary>
        /// Extra string parameter used to further specify what we want to look in the context, for example, if we specify source, we need to also specify a ParameterName (IP, Username etc..)
        /// </summary>
        public string ParameterName { get { return _parameterName; } set { _parameterName = value; } }


        public ConditionKey(ConditionTypeEnum conditionType, string parameterName)
        {
            this._conditionType = conditionType;
            this._parameterName = parameterName;
        }

        /// <summary>
        /// With this overload, ParameterName stays String.Empty rather than null.
        /// </summary>
        public ConditionKey(ConditionTypeEnum conditionType)
        {
            this._conditionType = conditionType;
        }

        /// <summary>
        /// The private parameterless constructor means callers must always supply a condition type.
        /// </summary>
        private ConditionKey() { }
    }
}
