namespace RuleEvaluator.Expressions
{
    /// <summary>
    /// Complexity scores: AND and OR evaluate their cheaper children first.
    /// </summary>
    public static class Constants
    {
        public const double SCORE_EQUALS = 1;
        public const double SCORE_NUMERIC = 2;
        public const double SCORE_CONTAINS = 3;
        public const double SCORE_PARAMETER = 4;
        public const double SCORE_REGEX = 10;
        public const double SCORE_TIMEFRAME = 20;
        public const double SCORE_COMPOSITE_NOT = 0;
        public const double SCORE_COMPOSITE_AND = 1;
        public const double SCORE_COMPOSITE_OR = 1;
    }
}
