namespace GalleVio.SqlServerModel
{
    using System;

    /// <summary>物体検知AI学習プロジェクトIF</summary>
    public interface IObjectAiLearnProject
    {
        /// <summary>プロジェクトID</summary>
        string ProjectId { get; set; }

        /// <summary>作成日時</summary>
        DateTimeOffset CreateDate { get; set; }

        /// <summary>更新日時</summary>
        DateTimeOffset UpdateDate { get; set; }

        /// <summary>プロジェクト名</summary>
        string ProjectName { get; set; }

        /// <summary>学習条件</summary>
        ObjectAiLearnCondition LearnCond { get; set; }

        /// <summary>学習データ数</summary>
        int ImageCount { get; set; }
        /// <summary>アノテーション実施済み学習データ数</summary>
        int AnnotatedCount { get; set; }
    }
}
